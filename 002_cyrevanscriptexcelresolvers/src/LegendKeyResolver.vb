' Resolves a LegendKey step whose previous step produced a legend entry, and returns that entry's
' key wrapped as an ExcelLegendKeyType result. InitializeMetadata registers one parameterless
' nested action. Its CanHandle matches on the previous result's TypeId, and its Execute reads the
' LegendKey member through late binding.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.enums

<Export(GetType(IElementResolver))> _
Public Class LegendKeyResolver

    Inherits AbstractExcelResolver

    '
    ' Constructor
    ' 

    Public Sub New()
        MyBase.New()
    End Sub

    '
    ' InitializeMetadata
    ' 

    Protected Overrides Sub InitializeMetadata()

        ' action_legendentry_legendkey
        Dim action_legendentry_legendkey_0 As New action_legendentry_legendkey(0)
        ' No parameters are declared, which matches Execute ignoring any accessor parameters.
        _actions.Add(action_legendentry_legendkey_0)

    End Sub

    ' 
    ' Name
    ' 

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LegendKey"
        End Get
    End Property

    ' 
    ' SubjectTypeIds
    ' 

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelLegendEntryType.Id
        End Get
    End Property

    ' 
    ' ResultTypeIds
    ' 

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type here is a specific legend key type, not the generic ObjectType, so
            ' later steps can match on it.
            Return ExcelLegendKeyType.Id
        End Get
    End Property

    ' 
    ' Id
    ' 

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.legendkey"
        End Get
    End Property

    ' 
    ' TypeId
    ' 

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ' 
    ' ImageKeys
    ' 

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "legendkey"
        End Get
    End Property

    ' 
    ' action_legendentry_legendkey
    ' 

    Public Class action_legendentry_legendkey

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "legendentry" label and the two ids restate the outer resolver's subject and
            ' result types.
            MyBase.New("legendentry", attributes, ExcelLegendEntryType.Id, ExcelLegendKeyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matching only on the previous result's TypeId means any step that yields
            ' ExcelLegendEntryType.Id can feed this action.
            If accessor.prev.result.TypeId = ExcelLegendEntryType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute reads the previous step's object unconditionally, so accessor.prev and its
            ' result must be present.
            Dim obj As Object = accessor.prev.result.Obj

            Dim value As Object = obj.LegendKey

            ' Wrapping with ExcelLegendKeyType.Result tags the value so that resolvers whose
            ' subject is a legend key can pick it up next.
            accessor.result = ExcelLegendKeyType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
