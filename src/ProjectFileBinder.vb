Imports System.Runtime.Serialization

''' <summary>
''' Lets a BinaryFormatter build only what a saved project holds: the DataTable and the Version it
''' records. A project or _NDT.dat file naming any other type is refused before that type is built.
''' A String array, as _NDT.dat holds, is read without asking the binder.
''' </summary>
Public Class ProjectFileBinder
    Inherits SerializationBinder

    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        If typeName = GetType(DataTable).FullName Then Return GetType(DataTable)
        If typeName = GetType(Version).FullName Then Return GetType(Version)
        Throw New SerializationException("A project file can not hold " & typeName)
    End Function

End Class
