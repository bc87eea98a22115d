' Gives scripts read access to the texture name of an Excel fill format object. MEF exports the
' class as an IElementResolver, and InitializeMetadata registers one nested action. When the
' previous step's result is fill-format typed, the action reads TextureName by late binding and
' returns it as a string result.
Imports System.ComponentModel.Composition

''' <summary>
''' UIA Resolver TextureName
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TextureNameResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' initialize actions
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' The subject and result type ids given here mirror SubjectTypeIds and ResultTypeIds.
        Dim a As New action_fillformat_texturename(common.ResolverActionAttributes.None)

        _actions.Add(a)
    End Sub

    ''' <summary>
    ''' get the name
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextureName"
        End Get
    End Property

    ''' <summary>
    ''' check data type can process
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' result type ID
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return common.StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.texturename"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "texturename"
        End Get
    End Property

    Public Class action_fillformat_texturename
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, common.StringType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Execute does no type check of its own, so it depends on this test accepting only
            ' fill-format results.
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' There is no isSettingValue branch. A request to set runs the same read and returns
            ' the current name, leaving the object unchanged.
            Dim obj As Object = accessor.prev.result.Obj
            ' This is a late-bound fetch, so an object without TextureName throws here.
            Dim val As Object = obj.TextureName
            accessor.result = common.StringType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
