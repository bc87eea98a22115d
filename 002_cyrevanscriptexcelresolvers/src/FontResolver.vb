' Resolves the Font member of fourteen kinds of Excel object into a font result. The outer
' resolver is exported under IElementResolver for composition. It reports the subject type ids it
' accepts, its single result type id, and its name, id and image key, and InitializeMetadata fills
' _actions with one nested action per subject kind. Each action's CanHandle compares the type id
' of the previous step's result on the accessor. Its Execute reads Font from that result's object,
' wraps it with ExcelFontType.Result, stores it back on the accessor and marks it resolved. Only
' the cell-format action also writes Font when the accessor is setting a value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class FontResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action per subject kind, in the same order that SubjectTypeIds lists their
    ''' ids. Each action gets Nothing as its ResolverActionAttributes. Adding a subject kind means
    ''' adding both an action here and its id in SubjectTypeIds; otherwise the two lists drift
    ''' apart.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_aboveaverage_font = New action_aboveaverage_font(Nothing)
        _actions.Add(action_aboveaverage_font)


        ' The cell-format action is registered like the others, although it alone can also assign
        ' Font.
        Dim action_cellformat_font = New action_cellformat_font(Nothing)
        _actions.Add(action_cellformat_font)


        Dim action_characters_font = New action_characters_font(Nothing)
        _actions.Add(action_characters_font)


        Dim action_datatable_font = New action_datatable_font(Nothing)
        _actions.Add(action_datatable_font)


        Dim action_formatcondition_font = New action_formatcondition_font(Nothing)
        _actions.Add(action_formatcondition_font)


        Dim action_legendentry_font = New action_legendentry_font(Nothing)
        _actions.Add(action_legendentry_font)


        ' Phonetic and phonetics are separate subject kinds with separate ids, so each needs its
        ' own action.
        Dim action_phonetic_font = New action_phonetic_font(Nothing)
        _actions.Add(action_phonetic_font)


        Dim action_phonetics_font = New action_phonetics_font(Nothing)
        _actions.Add(action_phonetics_font)


        Dim action_range_font = New action_range_font(Nothing)
        _actions.Add(action_range_font)


        Dim action_style_font = New action_style_font(Nothing)
        _actions.Add(action_style_font)


        Dim action_tablestyleelement_font = New action_tablestyleelement_font(Nothing)
        _actions.Add(action_tablestyleelement_font)


        Dim action_ticklabels_font = New action_ticklabels_font(Nothing)
        _actions.Add(action_ticklabels_font)


        Dim action_top10_font = New action_top10_font(Nothing)
        _actions.Add(action_top10_font)


        ' Last registration. Its subject id is also the last entry in SubjectTypeIds.
        Dim action_uniquevalues_font = New action_uniquevalues_font(Nothing)
        _actions.Add(action_uniquevalues_font)

    End Sub

    ''' <summary>
    ''' Display name for the resolver. It matches the member every action reads, Font.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Font"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the fourteen subject ids with commas, with no spaces and no trailing comma.
            ' For example, three ids a, b and c would give "a,b,c". The order follows the
            ' registrations in InitializeMetadata.
            Return ExcelAboveAverageType.Id + "," + _
                    ExcelCellFormatType.Id + "," + _
                    ExcelCharactersType.Id + "," + _
                    ExcelDataTableType.Id + "," + _
                    ExcelFormatConditionType.Id + "," + _
                    ExcelLegendEntryType.Id + "," + _
                    ExcelPhoneticType.Id + "," + _
                    ExcelPhoneticsType.Id + "," + _
                    ExcelRangeType.Id + "," + _
                    ExcelStyleType.Id + "," + _
                    ExcelTableStyleElementType.Id + "," + _
                    ExcelTickLabelsType.Id + "," + _
                    ExcelTop10Type.Id + "," + _
                    ExcelUniqueValuesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Every action here yields ExcelFontType, so the result list holds that one id and no
            ' comma.
            Return ExcelFontType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance. TypeId returns this same "excel.font"
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.font"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Single image key with no separator.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "font"
        End Get
    End Property

    ''' <summary>
    ''' Action for above-average objects. The base constructor receives the key "aboveaverage", the
    ''' given attributes, then the subject id and the result id, in that order.
    ''' </summary>
    Public Class action_aboveaverage_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            ' Acceptance rests on the type id alone; the object under the result is not inspected.
            ' Any other id leaves result False, so this action declines the step.
            If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            ' Reads Font from the previous step's object. CanHandle looks only at TypeId, so a
            ' Nothing object would raise an exception here rather than being declined.
            Dim obj = prev.Font
            ' The wrapped font is stored on the accessor and returned too, with resolved set to
            ' True in between.
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' The one action here with a setter branch. When accessor.isSettingValue is true it assigns
    ''' Font; otherwise it reads Font like the other actions do.
    ''' </summary>
    Public Class action_cellformat_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            ' Same id-only check as the other actions; whether a read or a write is coming is not
            ' considered here.
            If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            If accessor.isSettingValue Then
                ' The incoming value, a font object, is taken from AnyVal and assigned to Font
                ' as it is.
                Dim prop As Object = accessor.value.AnyVal
                ' Takes the owning cell-format object from the previous step; the value goes onto
                ' it.
                Dim prev = accessor.prev.result.Obj
                prev.Font = prop
                ' After an assignment, the step's result remains the owner's earlier result rather
                ' than a font. Any later step in the chain therefore still works on the
                ' cell-format object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' The read branch mirrors the other actions: it wraps Font with
                ' ExcelFontType.Result.
                Dim prev = accessor.prev.result.Obj
                Dim obj = prev.Font
                accessor.result = ExcelFontType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Action for character objects, keyed "characters". It has no isSettingValue branch, so
    ''' Execute always reads.
    ''' </summary>
    Public Class action_characters_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("characters", attributes, ExcelCharactersType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            ' Only ExcelCharactersType's id is accepted; a range result goes to action_range_font
            ' instead.
            If accessor.prev.result.TypeId = ExcelCharactersType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Font
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Action for data-table objects, keyed "datatable". Its Execute is read-only.
    ''' </summary>
    Public Class action_datatable_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datatable", attributes, ExcelDataTableType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelDataTableType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            ' Font is read from the data table's object and wrapped the same way as in every other
            ' action.
            Dim obj = prev.Font
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Action for format-condition objects, keyed "formatcondition". Its Execute is read-only.
    ''' </summary>
    Public Class action_formatcondition_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Font
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Action for legend-entry objects, keyed "legendentry". Its Execute is read-only.
    ''' </summary>
    Public Class action_legendentry_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("legendentry", attributes, ExcelLegendEntryType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelLegendEntryType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Font
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Action keyed "phonetic" for ExcelPhoneticType's id. It is distinct from
    ''' action_phonetics_font, and the two ids do not overlap in CanHandle.
    ''' </summary>
    Public Class action_phonetic_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("phonetic", attributes, ExcelPhoneticType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelPhoneticType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Font
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Action keyed "phonetics" for ExcelPhoneticsType's id. Its Execute is read-only, like the
    ''' singular variant's.
    ''' </summary>
    Public Class action_phonetics_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelPhoneticsType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Font
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Action for range objects, keyed "range". It reads Font only, even when the accessor is
    ''' setting a value.
    ''' </summary>
    Public Class action_range_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            ' The font of the range object held by the previous step becomes this step's result.
            Dim obj = prev.Font
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Action for style objects, keyed "style". Its Execute is read-only.
    ''' </summary>
    Public Class action_style_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("style", attributes, ExcelStyleType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Font
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Action for table-style-element objects, keyed "tablestyleelement". Its Execute is read-only.
    ''' </summary>
    Public Class action_tablestyleelement_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tablestyleelement", attributes, ExcelTableStyleElementType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelTableStyleElementType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Font
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Action for tick-label objects, keyed "ticklabels". Its Execute is read-only.
    ''' </summary>
    Public Class action_ticklabels_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Font
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Action for top-10 objects, keyed "top10". Its Execute is read-only.
    ''' </summary>
    Public Class action_top10_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Font
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Action for unique-values objects, keyed "uniquevalues"; it is the last one registered. Its
    ''' Execute is read-only.
    ''' </summary>
    Public Class action_uniquevalues_font
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, ExcelFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Font
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelUniqueValuesType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Font
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Font
            ' Same wrapping as the other actions, so every action yields a result with
            ' ExcelFontType's id, matching ResultTypeIds.
            accessor.result = ExcelFontType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
