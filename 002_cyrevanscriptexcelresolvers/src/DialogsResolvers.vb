Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'
' DialogBox
'
<Export(GetType(IElementResolver))> _
Public Class DialogBoxResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action with no parameters, so DialogBox is called with no arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' _actions holds the resolver's candidate actions; with this one entry, a DialogBox step
        ' resolves only when this action's CanHandle accepts the previous result.
        Dim action_range_dialogbox As New action_range_dialogbox(0)
        _actions.Add(action_range_dialogbox)

    End Sub

    ''' <summary>
    ''' Name is the same word as the member called in Execute; Id below is that word lower-cased
    ''' after an "excel." prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DialogBox"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject id here must stay equal to the third argument of the action's base
            ' constructor, since both describe the same range-to-object step.
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' ObjectType here matches both the constructor's result id and the wrapping done in
            ' Execute.
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dialogbox"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key equals Id without its "excel." prefix, for example "excel.dialogbox"
            ' gives "dialogbox".
            Return "dialogbox"
        End Get
    End Property

    ''' <summary>
    ''' Does the work for the resolver: CanHandle tests the previous step's result type, and Execute
    ''' calls the member on that result's object and stores the wrapped value on the accessor.
    ''' </summary>
    Public Class action_range_dialogbox
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' The arguments are the "range" label, the attributes, then the subject and result
            ' type ids, matching SubjectTypeIds and ResultTypeIds above.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Only a range subject matches. This id must agree with SubjectTypeIds and with the
        ''' base constructor's subject id, or this action is never picked for the step.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's TypeId is compared; resolver, scope and context are not
            ' consulted.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Obj is the object held by the previous step's result, which CanHandle has checked to
            ' carry the range type id.
            Dim objNative = accessor.prev.result.Obj
            Dim returnValue = objNative.DialogBox()
            ' The return is wrapped as the generic object type, not as a range or a dialogs
            ' type.
            accessor.result = ObjectType.Result(returnValue)
            ' Execute both stores the wrapped value in accessor.result and returns it, and marks
            ' the accessor resolved.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

'
' Dialogs
'
<Export(GetType(IElementResolver))> _
Public Class DialogsResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Reached from the application object. This is the only resolver here whose result carries
    ''' the dialogs type id.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' Unlike DialogBox, this resolver and the DirectDependents and DirectPrecedents resolvers
        ' derive from the collection base class.
        Dim action_application_dialogs As New action_application_dialogs(0)
        _actions.Add(action_application_dialogs)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name matches the member invoked in Execute, and Id is "excel.dialogs".
            Return "Dialogs"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the application type, so this resolver applies only right after a
            ' step whose result carries ExcelApplicationType.Id.
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result id matches both the action's constructor and the wrapping in Execute.
            Return ExcelDialogsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dialogs"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dialogs"
        End Get
    End Property

    Public Class action_application_dialogs
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' The "application" label and both type ids agree with the resolver's SubjectTypeIds
            ' and ResultTypeIds.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelDialogsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The match is by type id alone; a result of any other type, including a range, is
            ' refused.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The subject object is the application held by the previous result.
            Dim objNative = accessor.prev.result.Obj
            Dim returnValue = objNative.Dialogs()
            ' Actions decide whether they apply by checking the previous result's TypeId, as
            ' CanHandle does here. So this wrapping decides which members can follow Dialogs.
            accessor.result = ExcelDialogsType.Result(returnValue)
            ' Setting resolved marks this step done, and the wrapped dialogs value is stored and
            ' returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

'
' DictLang
'
<Export(GetType(IElementResolver))> _
Public Class DictLangResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' One action covers both reading and writing DictLang; Execute tells them apart through
        ' accessor.isSettingValue.
        Dim action_spellingoptions_dictlang As New action_spellingoptions_dictlang(0)
        _actions.Add(action_spellingoptions_dictlang)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DictLang"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Spelling options is the only subject this resolver names, so DictLang is resolved
            ' just after a step yielding that type.
            Return ExcelSpellingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' IntegerType describes the getter's result only; after a set, the result keeps the
            ' spelling options type.
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dictlang"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dictlang"
        End Get
    End Property

    Public Class action_spellingoptions_dictlang
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result ids here match SubjectTypeIds and ResultTypeIds of the enclosing
            ' resolver.
            MyBase.New("spellingoptions", attributes, ExcelSpellingOptionsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Both get and set pass through this check, so either form needs a spelling options
            ' subject.
            If accessor.prev.result.TypeId = ExcelSpellingOptionsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A set assigns the script value and leaves the spelling options object as the
            ' result. A get returns the current DictLang wrapped as an integer.
            If accessor.isSettingValue Then
                ' The script value is read through IntegerVal and passed through
                ' UndoubleQuotes before it is assigned.
                Dim stringValue = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim objNative = accessor.prev.result.Obj
                ' The value is written to the same subject object that the getter branch reads
                ' from.
                objNative.DictLang = stringValue
                ' After a set the result is the subject, not the assigned value, so a
                ' following step still works on the spelling options object.
                accessor.result = accessor.prev.result
                ' Example: assigning DictLang leaves accessor.result.TypeId as
                ' ExcelSpellingOptionsType.Id, while reading it yields IntegerType.Id.
                accessor.resolved = True
            Else
                Dim objNative = accessor.prev.result.Obj
                ' The getter reads the same member the setter writes, taking it from the previous
                ' result's object.
                Dim returnValue = objNative.DictLang()
                ' Wrapping as an integer means that only actions whose CanHandle accepts
                ' IntegerType.Id can follow a read.
                accessor.result = IntegerType.Result(returnValue)
                accessor.resolved = True
            End If
            ' Every branch assigns result and sets resolved before this return.
            Return accessor.result
        End Function
    End Class

End Class

'
' DifferentFirstPageHeaderFooter
'
<Export(GetType(IElementResolver))> _
Public Class DifferentFirstPageHeaderFooterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' One action serves both reading and writing this page setup flag.
        Dim action_pagesetup_differentfirstpageheaderfooter As New action_pagesetup_differentfirstpageheaderfooter(0)
        _actions.Add(action_pagesetup_differentfirstpageheaderfooter)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DifferentFirstPageHeaderFooter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is a page setup object; the boolean in ResultTypeIds applies to reads
            ' only.
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id and ImageKeys follow the naming of the other resolvers here, for example
            ' "excel.differentfirstpageheaderfooter" and "differentfirstpageheaderfooter".
            Return "excel.differentfirstpageheaderfooter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "differentfirstpageheaderfooter"
        End Get
    End Property

    Public Class action_pagesetup_differentfirstpageheaderfooter
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' The "pagesetup" label and both ids agree with the resolver's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a page setup result qualifies, for setting as well as getting.
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This follows the same set and get split as DictLang. Here the value is read
            ' through BooleanVal, and the getter wraps the result as a boolean.
            If accessor.isSettingValue Then
                Dim stringValue = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim objNative = accessor.prev.result.Obj
                ' The assignment goes to the page setup object from the previous result.
                objNative.DifferentFirstPageHeaderFooter = stringValue
                ' Keeping the page setup object as the result after a set lets further page
                ' setup members follow in the same expression.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objNative = accessor.prev.result.Obj
                ' The read comes from the same object and member the setter writes.
                Dim returnValue = objNative.DifferentFirstPageHeaderFooter()
                ' Example: reading gives a result whose TypeId is BooleanType.Id, while setting
                ' leaves ExcelPageSetupType.Id.
                accessor.result = BooleanType.Result(returnValue)
                accessor.resolved = True
            End If
            ' Both branches set result and resolved, so the return value is whichever branch ran.
            Return accessor.result
        End Function
    End Class

End Class

'
' DirectDependents
'
<Export(GetType(IElementResolver))> _
Public Class DirectDependentsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        ' One action is registered; it takes a range and returns a range.
        Dim action_range_directdependents As New action_range_directdependents(0)
        _actions.Add(action_range_directdependents)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DirectDependents"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject and result ids are both ExcelRangeType.Id, matching the action's
            ' constructor.
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id is "excel.directdependents", and ImageKeys is the same text without the prefix.
            Return "excel.directdependents"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "directdependents"
        End Get
    End Property

    ''' <summary>
    ''' Subject and result are both ranges, so the returned cells can feed any range action,
    ''' including this one again.
    ''' </summary>
    Public Class action_range_directdependents
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Both type ids are the range id, so this action can also follow its own output.
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any step whose result carries the range id qualifies, including the output of
            ' DirectPrecedents or an earlier DirectDependents.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim objNative = accessor.prev.result.Obj
            ' The member is called on the range held by the previous result, with no arguments.
            Dim returnValue = objNative.DirectDependents()
            ' Wrapping with the range type id is what lets range actions, whose CanHandle
            ' checks for ExcelRangeType, accept the dependents.
            accessor.result = ExcelRangeType.Result(returnValue)
            ' The step is marked resolved, and the wrapped range is stored and returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

'
' Direction
'
<Export(GetType(IElementResolver))> _
Public Class DirectionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' One action handles both reading and setting Direction on a speech subject.
        Dim action_speech_direction As New action_speech_direction(0)
        _actions.Add(action_speech_direction)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Direction"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Only a speech result leads into this resolver.
            Return ExcelSpeechType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The speak-direction id applies to reads; a set keeps the speech type as the result.
            Return ExcelXlSpeakDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.direction"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "direction"
        End Get
    End Property

    Public Class action_speech_direction
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' The "speech" label and both ids match the resolver's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("speech", attributes, ExcelSpeechType.Id, ExcelXlSpeakDirectionType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The same check gates both the get and the set branch.
            If accessor.prev.result.TypeId = ExcelSpeechType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Unlike the DictLang and page setup setters, the value is taken through AnyVal
            ' rather than a typed accessor before UndoubleQuotes.
            If accessor.isSettingValue Then
                Dim stringValue = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim objNative = accessor.prev.result.Obj
                ' The assignment goes to the speech object taken from the previous result.
                objNative.Direction = stringValue
                ' Example: after a set, accessor.result.TypeId stays ExcelSpeechType.Id; after a
                ' get, it becomes ExcelXlSpeakDirectionType.Id.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objNative = accessor.prev.result.Obj
                ' The getter reads the same member on the same subject object that the setter
                ' writes.
                Dim returnValue = objNative.Direction()
                ' The getter result carries the speak-direction type id, not an integer or
                ' object id, so only actions expecting that type match it next.
                accessor.result = ExcelXlSpeakDirectionType.Result(returnValue)
                accessor.resolved = True
            End If
            ' Both branches assign result and resolved before this return.
            Return accessor.result
        End Function
    End Class

End Class

'
' DirectPrecedents
'
<Export(GetType(IElementResolver))> _
Public Class DirectPrecedentsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        ' One action is registered; it takes a range and returns a range.
        Dim action_range_directprecedents As New action_range_directprecedents(0)
        _actions.Add(action_range_directprecedents)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DirectPrecedents"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject and result are both the range type, as in DirectDependents, so the two can
            ' be chained in either order.
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id is "excel.directprecedents", and ImageKeys drops the "excel." prefix.
            Return "excel.directprecedents"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "directprecedents"
        End Get
    End Property

    ''' <summary>
    ''' Mirrors DirectDependents: range in, range out, no parameters.
    ''' </summary>
    Public Class action_range_directprecedents
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Both type ids are the range id, so this action's output satisfies its own CanHandle.
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result decides the match.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim objNative = accessor.prev.result.Obj
            ' The member is called with no arguments on the range held by the previous result.
            Dim returnValue = objNative.DirectPrecedents()
            ' Wrapped as a range so the precedents can be passed straight to further range
            ' actions.
            accessor.result = ExcelRangeType.Result(returnValue)
            ' The step is marked resolved, and the wrapped precedents are stored and returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
