' Lets scripts follow a cell range to the cells that depend on it. The class is exported as an
' IElementResolver and derives from the collection variant of the Excel resolver base. It
' registers one action whose subject and result are both the range type. Because the output type
' equals the input type, the result can serve as the subject of a further range step.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))> _
Public Class DependentsResolver
    Inherits AbstractExcelCollectionResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_range_dependents As New action_range_dependents(0)
        _actions.Add(action_range_dependents)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Dependents"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.dependents"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "dependents"
        End Get
    End Property

    Public Class action_range_dependents
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check looks at the type id recorded on the previous result, not at the live
            ' object it wraps.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim av = accessor.prev.result.Obj
            ' Dependents is read straight from the underlying range and wrapped as a range result;
            ' there is no setter branch, so the property is read-only from scripts.
            Dim ax = av.Dependents
            accessor.result = ExcelRangeType.Result(ax)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
