' Les tests partagent le formulaire principal du programme : ils s'exécutent l'un après l'autre.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
