' Resolves xlDataLabelSeparatorDefault, read on an ExcelXlDataLabelSeparatorType subject, to the
' fixed integer 1 built by IntegerType.Result. The subject type comes from
' XlDataLabelSeparatorResolver, so the full path is
' excel.xldatalabelseparator.xldatalabelseparatordefault. The one action accepts only
' parameterless access. Execute ignores the resolver, scope and context, so the value never
' varies.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script


<Export(GetType(IElementResolver))> _
Public Class xlDataLabelSeparatorDefaultResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The ready attribute is used here, as in the other constant resolvers.
        Dim act As New action_noparam(ResolverActionAttributes.ready)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDataLabelSeparatorDefault"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataLabelSeparatorType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' The id is the parent id excel.xldatalabelseparator, a dot, and Name in lower case.
            Return "excel.xldatalabelseparator.xldatalabelseparatordefault"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Shares the image key "constant" with every other fixed-integer resolver.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDataLabelSeparatorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' For example, every read of this element yields IntegerType.Result(1), whatever scope
            ' or context is passed.
            Dim result = IntegerType.Result(1)
            accessor.result = result
            ' The result is set before the flag, so resolved is never True while the result is
            ' still unset.
            accessor.resolved = true
            Return accessor.result
        End Function
    End Class
End Class
