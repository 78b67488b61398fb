''' <summary>
''' Builds a version string by prefixing an optional label to the running assembly's version.
''' </summary>
Module AssemblyVersion

    Public Function GetSystemRevision(Optional ByVal label As String = "") As String
        Dim version As Version


        GetSystemRevision = ""

        version = System.Reflection.Assembly.GetExecutingAssembly.GetName().Version
        GetSystemRevision = label & version.ToString()

    End Function

End Module
