' The tests open windows of the program, which share its default instances: run them one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
