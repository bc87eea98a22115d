' Resolves xlDataLabelsShowNone to the fixed negative integer -4142 on an
' ExcelXlDataLabelsTypeType subject. The subject type is produced by XlDataLabelsTypeResolver,
' giving the path excel.xldatalabelstype.xldatalabelsshownone. The single ready action accepts
' only parameterless access. Its Execute stores IntegerType.Result(-4142) on the accessor, marks
' the accessor resolved and returns the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script


<Export(GetType(IElementResolver))> _
Public Class xlDataLabelsShowNoneResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.ready)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDataLabelsShowNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Accepts only subjects typed ExcelXlDataLabelsTypeType, the same id the nested action
            ' passes as its first type.
            Return ExcelXlDataLabelsTypeType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' The parent id, a dot, then the lower-cased Name.
            Return "excel.xldatalabelstype.xldatalabelsshownone"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDataLabelsTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any access that carries parameters falls through to False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The literal is negative, -4142, and reaches IntegerType.Result unchanged, unlike the
            ' small positive values of the sibling constants.
            Dim result = IntegerType.Result(- 4142)
            accessor.result = result
            ' Flagging resolved after the assignment keeps the accessor from being marked done
            ' without a value.
            accessor.resolved = true
            Return accessor.result
        End Function
    End Class
End Class
