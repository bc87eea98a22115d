' Resolves xlLabelPositionLeft to the fixed negative integer -4131 when it is read on an
' ExcelXlDataLabelPositionType subject, under the id prefix excel.xldatalabelposition.
' InitializeMetadata adds one ready action. Its CanHandle accepts only parameterless access. Its
' Execute builds IntegerType.Result(-4131), stores it on the accessor, marks the accessor resolved
' and returns the same object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script


<Export(GetType(IElementResolver))> _
Public Class xlLabelPositionLeftResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.ready)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLabelPositionLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Only subjects typed ExcelXlDataLabelPositionType match, which groups this with the
            ' other xlLabelPosition constants.
            Return ExcelXlDataLabelPositionType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' The id prefix excel.xldatalabelposition followed by the lower-cased Name.
            Return "excel.xldatalabelposition.xllabelpositionleft"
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
            ' The first id is the subject type and the second the integer result, as in
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlDataLabelPositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An access with arguments returns False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The negative literal -4131 is returned unchanged whatever scope or context is
            ' passed.
            Dim result = IntegerType.Result(- 4131)
            accessor.result = result
            ' The flag is set after the value, so a resolved accessor always has its result.
            accessor.resolved = true
            Return accessor.result
        End Function
    End Class
End Class
