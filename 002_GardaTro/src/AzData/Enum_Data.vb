Namespace AzData

End Namespace
