Namespace DevComponents.DotNetBar
End Namespace
