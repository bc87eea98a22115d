Imports System.ComponentModel.Composition

''' <summary>
''' UIA Resolver TextureHorizontalScale
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TextureHorizontalScaleResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' initialize actions
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' The single action added here does the work. This resolver only supplies the name and the
        ' type ids that route fill format steps to it.
        Dim a As New action_fillformat_texturehorizontalscale(common.ResolverActionAttributes.None)

        _actions.Add(a)
    End Sub

    ''' <summary>
    ''' get the name
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextureHorizontalScale"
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
            Return common.DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.texturehorizontalscale"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "texturehorizontalscale"
        End Get
    End Property

    ''' <summary>
    ''' Reads or sets TextureHorizontalScale on the fill format that the previous step produced. A
    ''' read is wrapped as a double.
    ''' </summary>
    Public Class action_fillformat_texturehorizontalscale
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, common.DoubleType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only a fill format result is accepted. Any other subject type is left for other
            ' resolvers.
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The double is held as a Double for the late-bound property assignment.
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                ' This is a late-bound set, so the value is converted to the property's type at
                ' run time. A value that cannot convert throws here.
                obj.TextureHorizontalScale = value
                ' A set passes the fill format on, so chained steps keep acting on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.TextureHorizontalScale
                accessor.result = common.DoubleType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
