' Declares an empty class, visible only within this assembly; in code inside its namespace, the
' name StringBuilder refers to this class rather than the imported System.Text type.
Imports System.Text

Friend Class StringBuilder
End Class
