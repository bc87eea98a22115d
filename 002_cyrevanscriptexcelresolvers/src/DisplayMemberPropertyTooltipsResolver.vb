' Exposes DisplayMemberPropertyTooltips as a Boolean script element on Excel pivot tables. MEF
' finds the class through its Export attribute. Its one action runs only when the previous step's
' result is a pivot table. Execute then writes the property through late binding, keeping the
' pivot table as the result, or reads the property into a Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplayMemberPropertyTooltipsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A single action is registered, matching the one pivot table id that SubjectTypeIds returns.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_pivottable_displaymemberpropertytooltips(Nothing)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayMemberPropertyTooltips"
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
            Return "excel.displaymemberpropertytooltips"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displaymemberpropertytooltips"
        End Get
    End Property


    ' --------------------------------------------------------------------------
    ' ACTIONS
    ' --------------------------------------------------------------------------

    Class action_pivottable_displaymemberpropertytooltips
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "pivottable" label and the pivot table and Boolean type ids bind this action to
            ' pivot table subjects.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        ' overrides
        Public Overrides Function CanHandle(resolver as IElementResolver, scope as Scope, _
            context as ElementContext, accessor as ElementAccessor) as boolean
            ' Only a previous result whose TypeId equals the pivot table id is handled; every
            ' other subject gives False.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return true
            Else
                Return false
            End If
        End Function

        ' overrides
        Public Overrides Function Execute(resolver as IElementResolver, scope as Scope, _
            context as ElementContext, accessor as ElementAccessor) as Object
            ' A set passes the previous result through unchanged as this step's result, so the
            ' pivot table remains the value of the expression.
            If accessor.isSettingValue Then 
                Dim v as string = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj as Object = accessor.prev.result.Obj
                ' Late binding on the Object-typed obj finds DisplayMemberPropertyTooltips at run
                ' time and hands it the String v.
                obj.DisplayMemberPropertyTooltips = v
                accessor.result = accessor.prev.result
                accessor.resolved = true
            Else 
                Dim obj as Object = accessor.prev.result.Obj
                Dim v as Object = obj.DisplayMemberPropertyTooltips
                ' A get wraps the property's raw value with BooleanType.Result, and both branches
                ' mark the accessor resolved.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = true
            End If
            Return accessor.result
        End Function

    End Class

End Class
