''' <summary>
''' Each member's Description attribute holds the file name, which can differ from the member
''' name: Manual maps to Agenda.pdf, and Disk maps to disk.png. Adding a file needs both a
''' member and its Description. Renaming a member leaves the file name unchanged.
''' </summary>
Friend Enum MyResourcesFile

    '''<summary>
    '''Looks up a localized string similar to Agenda.pdf.
    '''</summary>
    <Global.System.ComponentModel.Description("Agenda.pdf")>  _
    Manual
End Enum

'''<summary>
'''Simulação de um "ImageListEnum". Possibilita a utilização de imagens incluidas como
'''propriedades incorporadas.
'''</summary>
Friend Enum MyResourcesIcons

    '''<summary>
    '''Looks up a localized string similar to calendar_delete.png.
    '''</summary>
    <Global.System.ComponentModel.Description("calendar_delete.png")>  _
    calendar_delete

    '''<summary>
    '''Looks up a localized string similar to calendar_edit.png.
    '''</summary>
    <Global.System.ComponentModel.Description("calendar_edit.png")>  _
    calendar_edit

    '''<summary>
    '''Looks up a localized string similar to information.png.
    '''</summary>
    <Global.System.ComponentModel.Description("information.png")>  _
    information

    '''<summary>
    '''Looks up a localized string similar to disk.png.
    '''</summary>
    <Global.System.ComponentModel.Description("disk.png")>  _
    Disk

    '''<summary>
    '''Looks up a localized string similar to add.png.
    '''</summary>
    <Global.System.ComponentModel.Description("add.png")>  _
    add

    '''<summary>
    '''Looks up a localized string similar to delete.png.
    '''</summary>
    <Global.System.ComponentModel.Description("delete.png")>  _
    delete
End Enum
