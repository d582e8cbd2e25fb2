Namespace Microsoft.Office.Interop.Word
End Namespace
