' Lets scripts obtain the range a query table writes its data to. A single action, registered
' during metadata initialization, accepts a previous result typed as a query table and returns its
' Destination wrapped as a range result. The class derives from the collection variant of the
' Excel resolver base. It is exported as an IElementResolver so MEF composition picks it up
' alongside the other resolvers.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))> _
Public Class DestinationResolver
    Inherits AbstractExcelCollectionResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_querytable_destination As New action_querytable_destination(0)
        _actions.Add(action_querytable_destination)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Destination"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.destination"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "destination"
        End Get
    End Property

    Public Class action_querytable_destination
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on the type id carried by the previous result; the scope and
            ' context arguments play no part.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim av = accessor.prev.result.Obj
            ' There is no isSettingValue branch, so Destination is read-only here, and the range
            ' becomes the step's new result in place of the query table.
            Dim ax = av.Destination
            accessor.result = ExcelRangeType.Result(ax)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
