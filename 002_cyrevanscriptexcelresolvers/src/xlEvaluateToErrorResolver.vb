''' <summary>
''' Defines xlEvaluateToError as a constant on the ExcelXlErrorChecksType subject, so a
''' parameterless read resolves to the integer 1. The class is exported to MEF as an
''' IElementResolver, and InitializeMetadata places its sole action into _actions, where it decides
''' whether an access is handled and then produces the result.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlEvaluateToErrorResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(common.ResolverActionAttributes.static_access_only)
        Me._actions.Add(a)
    End Sub
    Public Class action_noparam
        Inherits common.ElementResolverAction
        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The subject is ExcelXlErrorChecksType and the result is the integer type, mirroring
            ' SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlErrorChecksType.Id, common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Declines whenever parameters are present, for example a single argument, so only the
            ' bare name resolves.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Integer 1 becomes the accessor's result, resolved is set, and the same Result is
            ' returned to the caller.
            Dim r As common.Result = common.IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlEvaluateToError"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlErrorChecksType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared, so it can be read without an instance; TypeId forwards here.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlerrorchecks.xlevaluatetoerror"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
