' Lets scripts read and set the InnerDetail text of a pivot table through a MEF-exported resolver.
' The resolver class provides the name, type ids and image key used to match it. Its single nested
' action does the work: CanHandle checks that the previous element produced a pivot table, and
' Execute then reads or writes the property on that table's underlying object.
Imports System.ComponentModel.Composition
Imports UIAExcel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class InnerDetailResolver
    Inherits AbstractExcelResolver

#Region "Initialization"

    ''' <summary>
    ''' Adds the one action, built with attributes value 0, to _actions; the resolver routes every
    ''' request through it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_pt As New action_pivottable_innerdetail(0)
        _actions.Add(a_pt)
    End Sub  'InitializeMetadata


#End Region 'Initialization

#Region "Properties"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "InnerDetail"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.innerdetail"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return InnerDetailResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "innerdetail"
        End Get
    End Property

#End Region 'Properties

#Region "ElementResolverAction"

    Public Class action_pivottable_innerdetail
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keys the action as "pivottable", mapping a pivot table subject to a string result.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)
        End Sub  'New


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches solely on the previous result's type id, so only a pivot table is accepted.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function  'CanHandle


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' StrVal is already a string, so unlike the other resolvers no CStr conversion is
                ' needed before UndoubleQuotes.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim subject As Object = accessor.prev.result.Obj
                subject.InnerDetail = val
                ' A set leaves the pivot table as the result, so the chain continues on the table
                ' rather than on the new text.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                Dim str As Object = subject.InnerDetail
                ' The late-bound read returns Object, so it is converted with CStr before being
                ' wrapped as a string result.
                accessor.result = StringType.Result(CStr(str))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function  'Execute

    End Class 'action_pivottable_innerdetail

#End Region 'ElementResolverAction

End Class   'InnerDetailResolver
