' Exposes a script element named SetDefaultContext that works on an Office IAssistance subject.
' InitializeMetadata registers one action with a single string parameter. The action applies only
' when the previous element in the chain produced an IAssistance result. It then parses the first
' accessor parameter, calls SetDefaultContext on that result's object, and marks the accessor
' resolved with an empty result.
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can discover it by that interface.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class SetDefaultContextResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Declares the HelpId string parameter on the action before adding the action to the inherited
    ''' list; Execute later reads that value back through param1.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_iassistance_setdefaultcontext(0)
        action.Add(New ElementResolverParameter("HelpId", StringType.Id, False))
        MyBase._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SetDefaultContext"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeIAssistanceType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.setdefaultcontext"
        End Get
    End Property
    ''' <summary>
    ''' Returns the shared Id, so the same key is reachable both from an instance and from the class
    ''' itself.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "setdefaultcontext"
        End Get
    End Property

    Public Class action_iassistance_setdefaultcontext
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iassistance", attributes, OfficeIAssistanceType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the accessor only when the preceding element's result carries the IAssistance
        ''' type id; any other subject type returns False and this action is not used.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeIAssistanceType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The call on the subject yields nothing to keep, so the accessor gets EmptyType.Result
        ''' and is flagged resolved before that same result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' The raw param1 goes through ScriptUtils.ParseAccessorParam first, and the parsed
            ' value is what SetDefaultContext receives.
            Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            subject.SetDefaultContext(value1)
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
