Namespace OleDb
End Namespace
