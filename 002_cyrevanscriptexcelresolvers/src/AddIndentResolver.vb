' Handles the AddIndent property for three kinds of subject: cell formats, ranges and styles, each
' through its own nested action registered in InitializeMetadata. Each action checks the type id
' of the previous element's result, so the subject's type decides which one runs. Each Execute
' acts as a property accessor. When the script assigns, it writes AddIndent and passes the
' previous result through unchanged; when the script reads, it wraps the current value, as an
' object for cell formats and ranges and as a boolean for styles.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' http://msdn.microsoft.com/en-us/library/office/ff197984(v=office.15).aspx
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class AddIndentResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        '''<property name="cellformat.addindent.?">
        Dim action1 As New action_cellformat_addindent(0)
        _actions.Add(action1)

        '''<property name="range.addindent.?">
        Dim action2 As New action_range_addindent(0)
        _actions.Add(action2)

        '''<property name="style.addindent.?">
        Dim action3 As New action_style_addindent(0)
        _actions.Add(action3)

    End Sub



    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddIndent"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject ids are joined with commas in the same order the actions are registered.
            ' ResultTypeIds lists the object and boolean ids that those actions produce.
            Return ExcelCellFormatType.Id & "," & ExcelRangeType.Id & "," & ExcelStyleType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id & "," & BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addindent"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addindent"
        End Get
    End Property

    Class action_cellformat_addindent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue separates assignment from reading. On assignment the value is taken
            ' through AnyVal, passed through UndoubleQuotes, and held as a String, so any
            ' conversion to the property's own type happens at the assignment.
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim pcellformat = accessor.prev.result.Obj

                pcellformat.AddIndent = val
                ' After an assignment, the result is the subject itself rather than the new value,
                ' so the chain continues on the same cell format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim pcellformat = accessor.prev.result.Obj
                Dim ret = pcellformat.AddIndent
                ' A read wraps the value as a generic object, which matches the ObjectType result
                ' id given to the base constructor.
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Class action_range_addindent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Same set-or-get pattern as for cell formats, applied to a range object taken from
            ' the previous result.
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim prange = accessor.prev.result.Obj

                prange.AddIndent = val
                ' The range result is passed through unchanged after assignment, so later elements
                ' still act on the range.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prange = accessor.prev.result.Obj
                Dim ret = prange.AddIndent
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Class action_style_addindent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Unlike the other two actions, the style action declares a boolean result type.
            MyBase.New("style", attributes, ExcelStyleType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The set branch reads BooleanVal instead of AnyVal, then passes it through
                ' UndoubleQuotes into a String before the assignment converts it back for the
                ' property.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim pstyle = accessor.prev.result.Obj

                pstyle.AddIndent = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim pstyle = accessor.prev.result.Obj
                Dim ret = pstyle.AddIndent
                ' Reads are wrapped with BooleanType, so this path returns a boolean result where
                ' the cell-format and range actions return an object.
                accessor.result = BooleanType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
