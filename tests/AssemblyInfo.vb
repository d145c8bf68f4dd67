' The position-block slots and the record manager are shared by the whole process, as in the program.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
