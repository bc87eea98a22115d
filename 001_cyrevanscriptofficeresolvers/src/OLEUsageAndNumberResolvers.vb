' Defines two element resolvers, each published for composition as an IElementResolver. The first
' maps the OLEUsage property of command bar buttons, combo boxes, generic controls and popups. It
' registers one action per subject type, and each action tests the previous result's type id, then
' reads the property or writes it from a de-quoted string. The second maps the Number property of
' bullet formats and text columns and declares an integer result. Its text column action reads and
' writes, while its bullet format action only reads. In every action the subject comes from
' accessor.prev.result.Obj and is reached by late binding.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "control oleusage"
<Export(GetType(IElementResolver))> _
Public Class OLEUsageResolver : Inherits AbstractOfficeResolver
#Region "metadata"
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.oleusage"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The four subject ids are joined into one comma-separated string, so four ids give
            ' three commas. The order follows the order in which InitializeMetadata adds the
            ' actions.
            Return OfficeCommandBarButtonType.Id + _
                "," + OfficeCommandBarComboBoxType.Id + _
                "," + OfficeCommandBarControlType.Id + _
                "," + OfficeCommandBarPopupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoControlOLEUsageType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property Name As String
        Get
            Return "OLEUsage"
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "oleusage"
        End Get
    End Property
#End Region
    Protected Overrides Sub InitializeMetadata()
        ' There is one action per id in SubjectTypeIds. A new subject type needs an entry in both
        ' places, plus an action whose CanHandle tests that exact id.
        _actions.Add(New action_commandbarbutton_oleusage(0))
        _actions.Add(New action_commandbarcombobox_oleusage(0))
        _actions.Add(New action_commandbarcontrol_oleusage(0))
        _actions.Add(New action_commandbarpopup_oleusage(0))
    End Sub

#Region "actions"
    Public Class action_commandbarbutton_oleusage : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the action name, the attributes, the subject type id
            ' it consumes and the result type id it produces.
            MyBase.New("commandbarbutton", attributes, _
                       OfficeCommandBarButtonType.Id, _
                       OfficeMsoControlOLEUsageType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Acceptance rests on the type id tag alone; the object behind the result is not
            ' examined here.
            Return accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal may hold any value; CStr makes it text first, so an integer 2 becomes
                ' "2", and only then are surrounding double quotes stripped.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim control As Object = accessor.prev.result.Obj
                ' control is declared As Object, so this assignment is late-bound. The COM object
                ' receives the string, and any conversion or rejection happens at that call.
                control.OLEUsage = val
                ' Returning the button's own result keeps the chain on the control after a set,
                ' instead of on the value just written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim control As Object = accessor.prev.result.Obj
                Dim ret As Object = control.OLEUsage
                ' On a read, the value comes back untyped and is wrapped with the OLEUsage type id
                ' so downstream resolvers can match it.
                accessor.result = OfficeMsoControlOLEUsageType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Uses the same read and write scheme as the button action, but is accepted only for combo box
    ''' subjects.
    ''' </summary>
    Public Class action_commandbarcombobox_oleusage : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, _
                       OfficeCommandBarComboBoxType.Id, _
                       OfficeMsoControlOLEUsageType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Exact equality of ids means a combo box result is taken by this action alone, even
            ' though a generic control action also exists.
            Return accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' As in the button action, the value is made text and de-quoted, so a script
                ' string written with quotes arrives without them.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim control As Object = accessor.prev.result.Obj
                control.OLEUsage = val
                ' The combo box result, not the assigned text, becomes the accessor's result on a
                ' set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim control As Object = accessor.prev.result.Obj
                Dim ret As Object = control.OLEUsage
                ' Whatever the combo box returns is wrapped without any check of its value or
                ' range.
                accessor.result = OfficeMsoControlOLEUsageType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Covers subjects tagged with the generic command bar control type. Because CanHandle compares
    ''' ids exactly, button, combo box and popup results go to their own actions, not this one.
    ''' </summary>
    Public Class action_commandbarcontrol_oleusage : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, _
                       OfficeCommandBarControlType.Id, _
                       OfficeMsoControlOLEUsageType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = OfficeCommandBarControlType.Id
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim control As Object = accessor.prev.result.Obj
                ' This is the same late-bound OLEUsage assignment, made on whatever object the
                ' generic control result holds.
                control.OLEUsage = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim control As Object = accessor.prev.result.Obj
                Dim ret As Object = control.OLEUsage
                ' The read value is wrapped with the OLEUsage type id, just as in the other three
                ' actions.
                accessor.result = OfficeMsoControlOLEUsageType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles popup subjects, the same subject type the OLEMenuGroup resolver accepts, here for
    ''' the OLEUsage property.
    ''' </summary>
    Public Class action_commandbarpopup_oleusage : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, _
                       OfficeCommandBarPopupType.Id, _
                       OfficeMsoControlOLEUsageType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim control As Object = accessor.prev.result.Obj
                ' The popup is reached through the previous result's Obj, and the de-quoted text
                ' is assigned by late binding.
                control.OLEUsage = val
                ' Passing the popup on after a set keeps it available to any element that follows
                ' in the chain.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim control As Object = accessor.prev.result.Obj
                Dim ret As Object = control.OLEUsage
                ' A read returns the popup's OLEUsage tagged with the OLEUsage type id.
                accessor.result = OfficeMsoControlOLEUsageType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region

End Class
#End Region

#Region "-------------------number---------------------"
<Export(GetType(IElementResolver))> _
Public Class NumberResolver : Inherits AbstractOfficeResolver

#Region "metadata"
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.number"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both subject types share this resolver because each object exposes a property named
            ' Number. The declared result is the integer type for both.
            Return OfficeBulletFormat2Type.Id + "," + _
                OfficeTextColumn2Type.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Number"
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "number"
        End Get
    End Property
#End Region


    Protected Overrides Sub InitializeMetadata()
        ' Adds the bullet format action and then the text column action, in the same order as
        ' SubjectTypeIds lists them.
        _actions.Add(New action_bulletformat2_number(0))
        _actions.Add(New action_textcolumn2_number(0))
    End Sub
#Region "action"
    Public Class action_bulletformat2_number : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("bulletformat2", attributes, _
                       OfficeBulletFormat2Type.Id, _
                       IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = OfficeBulletFormat2Type.Id
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' There is no isSettingValue branch here, so Number is read and wrapped as an integer
            ' result whether or not a value is being set.
            Dim bulletformat2 As Object = accessor.prev.result.Obj
            Dim ret As Object = bulletformat2.Number
            ' The raw value is tagged with the integer type id without any conversion being done
            ' here.
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_textcolumn2_number : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textcolumn2", attributes, _
                       OfficeTextColumn2Type.Id, _
                       IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = OfficeTextColumn2Type.Id
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' IntegerVal is made text before assignment, so 3 becomes "3", and there are no
                ' quotes for UndoubleQuotes to strip.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim textcolumn2 As Object = accessor.prev.result.Obj
                ' The string is assigned to the late-bound Number property, so the text column
                ' object receives text rather than an integer.
                textcolumn2.Number = val
                ' As with the OLEUsage setters, the text column itself is handed on as the result
                ' after a set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim textcolumn2 As Object = accessor.prev.result.Obj
                Dim ret As Object = textcolumn2.Number
                ' A read wraps the returned Number with the integer type id, the same id this
                ' resolver declares in ResultTypeIds.
                accessor.result = IntegerType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region

End Class

#End Region
