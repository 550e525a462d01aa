' Forms and printer lists under Mono are not safe to build from several threads at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
