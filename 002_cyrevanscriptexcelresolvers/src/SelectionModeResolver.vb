' Resolves a "SelectionMode" element applied to a pivot table in a script, both reading and
' writing it. The class is exported through MEF as an IElementResolver and registers a single
' action in InitializeMetadata. That action accepts a step only when the previous step's result is
' a pivot table. It then either assigns the supplied value or reads the current value and wraps it
' as a selection-mode result. The metadata properties report the name, subject and result type
' ids, the type id and the image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SelectionModeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is created with no attributes and stored in the inherited _actions list,
        ' which is the only route by which this resolver handles anything.
        Dim action_pivottable_selectionmode As New action_pivottable_selectionmode(ResolverActionAttributes.None)
        _actions.Add(action_pivottable_selectionmode)
    End Sub
#Region "Metadata"
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SelectionMode"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPTSelectionModeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.selectionmode"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "selectionmode"
        End Get
    End Property

    Public Class action_pivottable_selectionmode
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelXlPTSelectionModeType.Id)
        End Sub
        ''' <summary>
        ''' Acceptance depends only on the type id of the previous step's result; the resolver,
        ''' scope and context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment the previous result is handed back unchanged, so a chain keeps
            ' pointing at the pivot table rather than at the new value.
            If accessor.isSettingValue Then
                ' CStr converts the supplied value to text before ScriptUtils.UndoubleQuotes
                ' processes it; a value CStr cannot convert throws here, before anything is
                ' assigned.
                Dim [ret] As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj = accessor.prev.result.Obj
                obj.SelectionMode = ret
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                ' The raw property value is read from the pivot table object and wrapped as a
                ' selection-mode typed result.
                Dim [ret] = obj.SelectionMode
                accessor.result = ExcelXlPTSelectionModeType.Result([ret])
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
#End Region
End Class
