' Exposes the AutorotateNumbers property of Office Font2 objects as a readable and assignable
' script element, exported through MEF as an IElementResolver. One action is registered, and it
' accepts a step only when the previous result's type id is Font2. Execute either assigns the
' property from the accessor's value and keeps the Font2 as the step result, or reads the property
' and wraps it as an MsoTriState result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' AutorotateNumbers-property Element resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AutorotateNumbersResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Initialize meta-data
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_font2_autorotatenumbers As New action_font2_autorotatenumbers((0))
        _actions.Add(action_font2_autorotatenumbers)

    End Sub

    ''' <summary>
    ''' Gets Element name.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AutorotateNumbers"
        End Get
    End Property

    ''' <summary>
    ''' Gets Type Ids of the Subject accepted by this Resolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets Result TypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Reads are typed as OfficeMsoTriStateType. An assignment instead yields the Font2
            ' subject, so this id describes only the read branch.
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets type ID.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.autorotatenumbers"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Get Image keys.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "autorotatenumbers"
        End Get
    End Property

    ''' <summary>
    ''' Define action(s) for font2
    ''' </summary>
    Public Class action_font2_autorotatenumbers
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevType = accessor.prev.result.TypeId
            If prevType = OfficeFont2Type.Id Then Return True

            'This accessor AutorotateNumbers cannot handle it.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value is taken from AnyVal rather than a typed accessor such as
                ' DoubleVal, and is passed through ScriptUtils.UndoubleQuotes. The Font2 object
                ' receives whatever that call returns.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.AutorotateNumbers = value
                ' Returning the previous result lets a script continue on the same Font2 after
                ' setting the property.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim res = obj.AutorotateNumbers
                ' The raw property value is wrapped with OfficeMsoTriStateType.Result so later
                ' steps see the tri-state type id.
                accessor.result = OfficeMsoTriStateType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function


    End Class

End Class
