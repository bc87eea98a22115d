' Gives scripts the range that an Excel name refers to, as a range-typed result rather than a
' plain object. The exported resolver derives from AbstractExcelCollectionResolver and registers
' one action. That action accepts only a previous result typed as an Excel name and reads
' RefersToRange through late binding. There is no assignment branch in this action, so every
' access through it is a read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class RefersToRangeResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_name_referstorange(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RefersToRange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelNameType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Typing the result as a range lets actions whose CanHandle tests for
            ' ExcelRangeType.Id accept the following step.
            Return ExcelRangeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.referstorange"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "referstorange"
        End Get
    End Property


    Public Class action_name_referstorange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type passed here is the range id, unlike the object id used by the other
            ' RefersTo actions.
            MyBase.New("name", attributes, ExcelNameType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only results typed as an Excel name; any other type id returns False.
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim xobj1 As Object = accessor.prev.result.Obj
            ' This late-bound read is resolved at run time, and the value is then wrapped by
            ' ExcelRangeType.Result.
            Dim t As Object = xobj1.RefersToRange
            accessor.result = ExcelRangeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
