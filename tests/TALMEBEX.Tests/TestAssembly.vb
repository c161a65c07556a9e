' The tests drive real forms and the program's shared services: they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
