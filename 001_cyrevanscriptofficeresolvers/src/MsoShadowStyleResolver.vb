' Exposes an Office subject as a value of the shadow style type, so that members whose subject is
' that type can be resolved against it. InitializeMetadata registers one action. When an access
' has no parameters, that action's Execute creates a Result tagged with
' OfficeMsoShadowStyleType.Id, stores it on the accessor and flags the accessor as resolved. This
' result type is the subject type of the msoShadowStyle constant resolvers, whose Ids extend this
' resolver's Id with one more dotted segment.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute makes this class discoverable as an IElementResolver during
''' composition.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoShadowStyleResolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	''' <summary>
	''' The resolver offers only the actions added to _actions. It registers exactly one, flagged
	''' None rather than the Static flag the constant resolvers use.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.None _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "MsoShadowStyle"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return OfficeMsoShadowStyleType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoshadowstyle"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "msoshadowstyle"
		End Get
	End Property
	
	#Region "Actions"
	
	''' <summary>
	''' The base constructor receives the action name, the flags, the subject type id (Office) and
	''' the result type id (shadow style), in that order.
	''' </summary>
	Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", _
                attributes, _
                OfficeType.Id, _
                OfficeMsoShadowStyleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            ' Any parameters make this false, so the action never handles an access that passes
            ' arguments.
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' No field other than TypeId is set on this Result here.
            Dim res = New Result
            res.TypeId = OfficeMsoShadowStyleType.Id
            ' Set Accessor.Result
            accessor.result = res
            ' The accessor is marked resolved before its stored result is returned, so the return
            ' value is the same object held on the accessor.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
