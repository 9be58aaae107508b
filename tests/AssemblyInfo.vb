' The forms and their timers run on the test's thread, one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
