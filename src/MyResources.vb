Imports System.Drawing
Imports MilaLia.Core.Extensions

''' <summary>
''' Reads the files embedded in this assembly under the name that each member's Description holds.
''' </summary>
Friend Class MyResources

    Friend Shared Function GetIcon(icon As MyResourcesIcons) As Image
        Using s = GetType(MyResources).Assembly.GetManifestResourceStream(icon.GetDescription())
            Using img = Image.FromStream(s)
                Return New Bitmap(img)
            End Using
        End Using
    End Function

End Class
