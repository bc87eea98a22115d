' Adds a HyperlinkType element for Office command bar buttons only, exported through MEF as an
' IElementResolver. InitializeMetadata registers a single action. Its CanHandle accepts a step
' only when the previous result is a command bar button, and its Execute reads or writes
' HyperlinkType on that button's object through late binding. Reads are wrapped in the enumeration
' result type, while writes return the button itself so the expression can go on.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class HyperlinkTypeResolver
    Inherits AbstractOfficeResolver

    Public Class action_commandbarbutton_hyperlinktype
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, _
        OfficeCommandBarButtonType.Id, _
        OfficeMsoCommandBarButtonHyperlinkTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                         ByVal scope As Scope, _
                                         ByVal context As ElementContext, _
                                         ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' Unlike HelpFile, the value comes from AnyVal and is turned into a string with
                ' CStr before ScriptUtils.UndoubleQuotes. A script value that is not a string is
                ' therefore accepted at this step.
                Dim v As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj
                ' The string is assigned through late binding, so any conversion to the property's
                ' own type happens at run time, and a value the property cannot take fails there.
                obj.HyperlinkType = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim o As Object = obj.HyperlinkType
                ' The raw property value goes to the enumeration result type without CStr, unlike
                ' the HelpFile getter.
                accessor.result = OfficeMsoCommandBarButtonHyperlinkTypeType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers the single action. SubjectTypeIds names the same one button type id.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbarbutton_hyperlinktype_val = New action_commandbarbutton_hyperlinktype(Nothing)
        _actions.Add(action_commandbarbutton_hyperlinktype_val)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HyperlinkType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarButtonType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoCommandBarButtonHyperlinkTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.hyperlinktype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hyperlinktype"
        End Get
    End Property

End Class
