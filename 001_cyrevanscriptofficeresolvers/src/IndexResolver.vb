' Reads the Index value from eight kinds of Office objects and returns it as an integer, through a
' resolver found by its MEF export. InitializeMetadata fills the inherited _actions list with one
' nested action per subject type. When a script step follows an earlier one, each action's
' CanHandle compares the type id of the earlier step's result with its own subject type. The
' matching action's Execute reads Index from that result's object, stores an integer result on the
' accessor and marks the step resolved. No Execute here checks isSettingValue, so every call
' reads.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))> _
Public Class IndexResolver
Inherits AbstractOfficeResolver

''' <summary>
''' Each action is built with Nothing for its attributes, and none gets an ElementResolverParameter,
''' unlike resolvers that call action.Add. The eight subject types added here are the same eight, in
''' the same order, that SubjectTypeIds lists, so the two should change together.
''' </summary>
Protected Overrides Sub InitializeMetadata()
    Dim action As action_commandbar_index
    action = New action_commandbar_index(Nothing)
    _actions.Add(action)
    Dim action2 As action_commandbarbutton_index
    action2 = New action_commandbarbutton_index(Nothing)
    _actions.Add(action2)
    Dim action3 As action_commandbarcombobox_index
    action3 = New action_commandbarcombobox_index(Nothing)
    _actions.Add(action3)
    Dim action4 As action_commandbarcontrol_index
    action4 = New action_commandbarcontrol_index(Nothing)
    _actions.Add(action4)
    Dim action5 As action_commandbarpopup_index
    action5 = New action_commandbarpopup_index(Nothing)
    _actions.Add(action5)
    ' All eight actions share one Execute body and differ only in the type id they accept and the
    ' key they pass to the base constructor.
    Dim action6 As action_documentlibraryversion_index
    action6 = New action_documentlibraryversion_index(Nothing)
    _actions.Add(action6)
    Dim action7 As action_odsocolumn_index
    action7 = New action_odsocolumn_index(Nothing)
    _actions.Add(action7)
    Dim action8 As action_odsofilter_index
    action8 = New action_odsofilter_index(Nothing)
    _actions.Add(action8)
End Sub

Public Overrides ReadOnly Property Name() As String
    Get
        Return "Index"
    End Get
End Property

''' <summary>
''' Eight type ids joined by single commas with no spaces, in the order the actions are registered
''' in InitializeMetadata.
''' </summary>
Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
        Return OfficeCommandBarType.Id + "," + OfficeCommandBarButtonType.Id + "," + OfficeCommandBarComboBoxType.Id + "," + OfficeCommandBarControlType.Id + "," + OfficeCommandBarPopupType.Id + "," + OfficeDocumentLibraryVersionType.Id + "," + OfficeODSOColumnType.Id + "," + OfficeODSOFilterType.Id
    End Get
End Property

''' <summary>
''' Every action wraps its value with IntegerType.Result, so this one result type id covers all of
''' them.
''' </summary>
Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
        Return IntegerType.Id
    End Get
End Property

''' <summary>
''' Shared, so the id can be read without an instance; TypeId below returns this same value for each
''' instance.
''' </summary>
Public Shared ReadOnly Property Id() As String
    Get
        Return "office.index"
    End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
    Get
        Return Id
    End Get
End Property

''' <summary>
''' Key used to look up the element's image.
''' </summary>
Public Overrides ReadOnly Property ImageKeys() As String
    Get
        Return "index"
    End Get
End Property

''' <summary>
''' Takes the step when the previous result is a command bar. The constructor hands the base action
''' the key "commandbar", the attributes given, the command bar type id as subject and the integer
''' type id as result.
''' </summary>
Public Class action_commandbar_index
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Only the type id of the previous step's result decides; resolver, scope and context are not
    ''' used. accessor.prev and its result must be set, since both are dereferenced directly.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
        ' get pointer to subject
        Dim subject = accessor.prev.result.Obj
        ' read value from subject
        Dim sValue = subject.Index
        ' convert any value to result value
        accessor.result = IntegerType.Result(sValue)
        ' The result is stored on the accessor before resolved is set, and the same object is
        ' returned, so a caller can read it from either place.
        accessor.resolved = True
        Return accessor.result
    End Function

End Class ' action_commandbar_index
''' <summary>
''' Same pattern for command bar buttons: the step is taken only when the previous result carries
''' the button type id.
''' </summary>
Public Class action_commandbarbutton_index
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Execute reads Index from the button object and wraps it with IntegerType.Result, exactly as
    ''' the command bar action does.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
        ' get pointer to subject
        Dim subject = accessor.prev.result.Obj
        ' read value from subject
        Dim sValue = subject.Index
        ' convert any value to result value
        accessor.result = IntegerType.Result(sValue)
        accessor.resolved = True
        Return accessor.result
    End Function

End Class ' action_commandbarbutton_index
''' <summary>
''' Same pattern for command bar combo boxes, keyed "commandbarcombobox".
''' </summary>
Public Class action_commandbarcombobox_index
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
        ' get pointer to subject
        Dim subject = accessor.prev.result.Obj
        ' read value from subject
        Dim sValue = subject.Index
        ' convert any value to result value
        accessor.result = IntegerType.Result(sValue)
        accessor.resolved = True
        Return accessor.result
    End Function

End Class ' action_commandbarcombobox_index
''' <summary>
''' Same pattern for the general command bar control type. CanHandle compares type ids for equality
''' only, so a button or popup result is taken by its own action, not by this one.
''' </summary>
Public Class action_commandbarcontrol_index
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
        ' get pointer to subject
        Dim subject = accessor.prev.result.Obj
        ' read value from subject
        Dim sValue = subject.Index
        ' convert any value to result value
        accessor.result = IntegerType.Result(sValue)
        accessor.resolved = True
        Return accessor.result
    End Function

End Class ' action_commandbarcontrol_index
''' <summary>
''' Same pattern for command bar popups, keyed "commandbarpopup".
''' </summary>
Public Class action_commandbarpopup_index
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
        ' get pointer to subject
        Dim subject = accessor.prev.result.Obj
        ' read value from subject
        Dim sValue = subject.Index
        ' convert any value to result value
        accessor.result = IntegerType.Result(sValue)
        accessor.resolved = True
        Return accessor.result
    End Function

End Class ' action_commandbarpopup_index
''' <summary>
''' Same pattern for document library versions: it reads their Index and returns it as an integer.
''' </summary>
Public Class action_documentlibraryversion_index
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("documentlibraryversion", attributes, OfficeDocumentLibraryVersionType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = OfficeDocumentLibraryVersionType.Id Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
        ' get pointer to subject
        Dim subject = accessor.prev.result.Obj
        ' read value from subject
        Dim sValue = subject.Index
        ' convert any value to result value
        accessor.result = IntegerType.Result(sValue)
        accessor.resolved = True
        Return accessor.result
    End Function

End Class ' action_documentlibraryversion_index
''' <summary>
''' Same pattern for ODSO columns, keyed "odsocolumn".
''' </summary>
Public Class action_odsocolumn_index
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("odsocolumn", attributes, OfficeODSOColumnType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = OfficeODSOColumnType.Id Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
        ' get pointer to subject
        Dim subject = accessor.prev.result.Obj
        ' read value from subject
        Dim sValue = subject.Index
        ' convert any value to result value
        accessor.result = IntegerType.Result(sValue)
        accessor.resolved = True
        Return accessor.result
    End Function

End Class ' action_odsocolumn_index
''' <summary>
''' Last of the eight actions: it handles ODSO filters, and its subject type id is the final entry
''' in SubjectTypeIds.
''' </summary>
Public Class action_odsofilter_index
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("odsofilter", attributes, OfficeODSOFilterType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = OfficeODSOFilterType.Id Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
        ' get pointer to subject
        Dim subject = accessor.prev.result.Obj
        ' read value from subject
        Dim sValue = subject.Index
        ' convert any value to result value
        accessor.result = IntegerType.Result(sValue)
        ' As in the other seven actions, the step is marked resolved only after the integer result
        ' is in place.
        accessor.resolved = True
        Return accessor.result
    End Function

End Class ' action_odsofilter_index
End Class
