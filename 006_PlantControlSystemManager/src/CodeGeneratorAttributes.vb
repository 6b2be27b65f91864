''' <summary>
''' Marks code written by the code generator: the generator's run (guid and time stamp). Nothing
''' reads the mark.
''' </summary>
<AttributeUsage(AttributeTargets.All, AllowMultiple:=False, Inherited:=False)> _
Friend NotInheritable Class CodeDescriptionAttribute
    Inherits Attribute

    Public Sub New(ByVal strDescription As String)
    End Sub

End Class

''' <summary>
''' Marks code written by the code generator: the template the member came from. Nothing reads
''' the mark.
''' </summary>
<AttributeUsage(AttributeTargets.All, AllowMultiple:=False, Inherited:=False)> _
Friend NotInheritable Class CodeOriginalAttribute
    Inherits Attribute

    Public Sub New(ByVal strOriginal As String)
    End Sub

End Class
