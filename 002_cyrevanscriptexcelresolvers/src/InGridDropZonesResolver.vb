' Lets scripts read and set the InGridDropZones flag of a pivot table through a resolver that is
' exported via MEF. The resolver class supplies the name, type ids and image key used to match it.
' Its one nested action does the work: CanHandle checks the previous element's result, and Execute
' then reads or writes the property on that result's underlying object.
Imports System.ComponentModel.Composition
Imports UIAExcel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class InGridDropZonesResolver
    Inherits AbstractExcelResolver

#Region "Initialization"

    ''' <summary>
    ''' Registers the single action with attributes value 0; with no entry in _actions the resolver
    ''' has nothing to dispatch to.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_pt As New action_pivottable_ingriddropzones(0)
        _actions.Add(a_pt)
    End Sub  'InitializeMetadata


#End Region 'Initialization

#Region "Properties"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "InGridDropZones"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.ingriddropzones"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return InGridDropZonesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "ingriddropzones"
        End Get
    End Property

#End Region 'Properties

#Region "ElementResolverAction"

    Public Class action_pivottable_ingriddropzones
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub  'New


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only when the preceding element resolved to a pivot table; any other result
            ' type returns False.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function  'CanHandle


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The boolean is turned into text with CStr, so True becomes "True", and the
                ' late-bound assignment below receives that string.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim subject As Object = accessor.prev.result.Obj
                subject.InGridDropZones = val
                ' After a set, the result stays the pivot table rather than the assigned value, so
                ' a chain can go on working on the same subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                ' subject is typed Object, so this read is late-bound and looked up at run time on
                ' the underlying object.
                Dim [boolean] As Object = subject.InGridDropZones
                accessor.result = BooleanType.Result([boolean])
                accessor.resolved = True
            End If
            Return accessor.result
        End Function  'Execute

    End Class 'action_pivottable_ingriddropzones

#End Region 'ElementResolverAction

End Class   'InGridDropZonesResolver
