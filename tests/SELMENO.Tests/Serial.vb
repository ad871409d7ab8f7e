' The tests share process-wide state (the web redirect, the registry, Module1): run them one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
