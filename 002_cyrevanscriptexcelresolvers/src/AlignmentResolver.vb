' Resolves the Alignment property for four subject types: phonetic, phonetics, text effect format
' and tick labels. Each has its own nested action, which accepts the call only when the previous
' chain result carries that action's subject type id. All four share one pattern. An assignment
' writes the value and returns the subject for further chaining, while a read wraps the current
' value in the declared result type. Three actions use IntegerType. The text-effect action reads
' the raw AnyVal and reports the Office text-effect alignment type. SubjectTypeIds and
' ResultTypeIds list these ids as comma-joined strings.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office


<Export(GetType(IElementResolver))>
Public Class AlignmentResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Each subject type has one action, and SubjectTypeIds lists the same four ids. Adding or
        ' removing an action here means updating that list too.
        Dim action_phonetic_alignment As New action_phonetic_alignment(Nothing)
        _actions.Add(action_phonetic_alignment)

        Dim action_phonetics_alignment As New action_phonetics_alignment(Nothing)
        _actions.Add(action_phonetics_alignment)

        Dim action_texteffectformat_alignment As New action_texteffectformat_alignment(Nothing)
        _actions.Add(action_texteffectformat_alignment)

        Dim action_ticklabels_alignment As New action_ticklabels_alignment(Nothing)
        _actions.Add(action_ticklabels_alignment)
    End Sub
    '''<summary>phonetic.alignment </summary>
    Public Class action_phonetic_alignment
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Single phonetic object, integer alignment.
            MyBase.New("phonetic", attributes, ExcelPhoneticType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPhoneticType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The IntegerVal of the assigned value is turned into a string through
                ' ScriptUtils.UndoubleQuotes before it is written to the property.
                Dim peVal As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim ele = accessor.prev.result.Obj
                ele.Alignment = peVal
                ' The subject is returned instead of the new value, so an assignment can be
                ' followed by further access on the same phonetic object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            Dim element = accessor.prev.result.Obj
            Dim v = element.Alignment
            ' On read, the property value is wrapped as an integer result.
            accessor.result = IntegerType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    '''<summary>phonetics.alignment </summary>
    Public Class action_phonetics_alignment
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Same behaviour as the phonetic action, but keyed on the phonetics type id. A plural
            ' subject reaches this action and not the one above.
            MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPhoneticsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Same write path as the phonetic action: IntegerVal goes through UndoubleQuotes,
                ' and the subject is returned.
                Dim peVal As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim ele = accessor.prev.result.Obj
                ele.Alignment = peVal
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            Dim element = accessor.prev.result.Obj
            Dim v = element.Alignment
            accessor.result = IntegerType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    '''<summary>texteffectformat.alignment </summary>
    Public Class action_texteffectformat_alignment
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' This is the only action here whose result type is not IntegerType.
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, OfficeMsoTextEffectAlignmentType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTextEffectFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Reads AnyVal instead of IntegerVal, matching the non-integer result type
                ' declared in the constructor.
                Dim peVal As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim ele = accessor.prev.result.Obj
                ele.Alignment = peVal
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            Dim element = accessor.prev.result.Obj
            Dim v = element.Alignment
            ' The read value is wrapped by the Office text-effect alignment type, so the script
            ' sees that type and not a plain integer.
            accessor.result = OfficeMsoTextEffectAlignmentType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    '''<summary>ticklabels.alignment </summary>
    Public Class action_ticklabels_alignment
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Tick labels use the integer form, like the phonetic actions.
            MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Same write-and-return-subject pattern as the other integer actions.
                Dim peVal As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim ele = accessor.prev.result.Obj
                ele.Alignment = peVal
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            Dim element = accessor.prev.result.Obj
            Dim v = element.Alignment
            accessor.result = IntegerType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Alignment"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' For example, this yields the four ids joined as
            ' phonetic,phonetics,texteffectformat,ticklabels ids, in the order the actions are
            ' registered.
            Return ExcelPhoneticType.Id & "," & ExcelPhoneticsType.Id & "," & ExcelTextEffectFormatType.Id & "," & ExcelTickLabelsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Only two ids are listed: IntegerType covers three actions and the Office alignment
            ' type covers the fourth, without repeating the integer id.
            Return IntegerType.Id & "," & OfficeMsoTextEffectAlignmentType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.alignment"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "alignment"
        End Get
    End Property

End Class
