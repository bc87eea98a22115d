' Exposes the DisplayHeadings setting as a script element that reads or writes a Boolean on two
' Excel subject kinds, a window or a worksheet view. The Export attribute lets MEF composition
' find the class as an IElementResolver. InitializeMetadata puts one action per subject kind in
' the inherited _actions list. The action whose CanHandle matches the type id of the previous
' step's result runs Execute, which either writes the property on that step's object or reads it
' back as a Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplayHeadingsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' One action is added per subject kind. Each CanHandle tests a different type id constant, so
    ''' this list matches the two ids joined in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_window_displayheadings(Nothing)
        _actions.Add(a1)

        Dim a2 = New action_worksheetview_displayheadings(Nothing)
        _actions.Add(a2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayHeadings"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Several subject kinds are given as one comma-separated string: the window type id, a
            ' comma, then the worksheet view type id.
            Return ExcelWindowType.Id & "," & ExcelWorksheetViewType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.displayheadings"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayheadings"
        End Get
    End Property


    ' --------------------------------------------------------------------------
    ' ACTIONS
    ' --------------------------------------------------------------------------

    Class action_window_displayheadings
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The label, the Nothing attributes, the window type id and the Boolean type id passed
            ' here tie this action to window subjects.
            MyBase.New("window", attributes, ExcelWindowType.Id, BooleanType.Id)
        End Sub

        ' overrides
        Public Overrides Function CanHandle(resolver as IElementResolver, scope as Scope, _
            context as ElementContext, accessor as ElementAccessor) as boolean
            ' Only a previous result whose TypeId equals the window type id is accepted; any other
            ' subject gets False.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return true
            Else
                Return false
            End If
        End Function

        ' overrides
        Public Overrides Function Execute(resolver as IElementResolver, scope as Scope, _
            context as ElementContext, accessor as ElementAccessor) as Object
            ' In set mode the result stays the previous step's result, so the expression yields
            ' the subject object, not the value written.
            If accessor.isSettingValue Then 
                Dim v as string = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj as Object = accessor.prev.result.Obj
                ' obj is typed Object, so DisplayHeadings is bound at run time on whatever object
                ' the previous step produced, and the String v is handed to that late-bound
                ' setter.
                obj.DisplayHeadings = v
                accessor.result = accessor.prev.result
                accessor.resolved = true
            Else 
                Dim obj as Object = accessor.prev.result.Obj
                Dim v as Object = obj.DisplayHeadings
                ' In get mode the raw property value is wrapped by BooleanType.Result. resolved is
                ' set to true on both paths.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = true
            End If
            Return accessor.result
        End Function

    End Class

    Class action_worksheetview_displayheadings
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetview", attributes, ExcelWorksheetViewType.Id, BooleanType.Id)
        End Sub

        ' overrides
        Public Overrides Function CanHandle(resolver as IElementResolver, scope as Scope, _
            context as ElementContext, accessor as ElementAccessor) as boolean
            ' The worksheet view twin of the window action: only the type id tested here and in
            ' the constructor differs, and Execute runs the same steps.
            If accessor.prev.result.TypeId = ExcelWorksheetViewType.Id Then
                Return true
            Else
                Return false
            End If
        End Function

        ' overrides
        Public Overrides Function Execute(resolver as IElementResolver, scope as Scope, _
            context as ElementContext, accessor as ElementAccessor) as Object
            If accessor.isSettingValue Then 
                Dim v as string = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj as Object = accessor.prev.result.Obj
                obj.DisplayHeadings = v
                accessor.result = accessor.prev.result
                accessor.resolved = true
            Else 
                Dim obj as Object = accessor.prev.result.Obj
                Dim v as Object = obj.DisplayHeadings
                accessor.result = BooleanType.Result(v)
                accessor.resolved = true
            End If
            Return accessor.result
        End Function

    End Class

End Class
