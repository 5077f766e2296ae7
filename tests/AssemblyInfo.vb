' One main window at a time: the windows share the saved settings and the simulated host.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
