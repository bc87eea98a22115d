' Supplies the integer constant msoShadowStyleInnerShadow as a member of the shadow style type.
' InitializeMetadata registers a single action, flagged Static, that accepts only parameterless
' access. Its Execute wraps the integer 1 with IntegerType.Result, stores it on the accessor,
' marks the accessor resolved and returns that same object. The subject type is
' OfficeMsoShadowStyleType.Id, which matches the result type of MsoShadowStyleResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoShadowStyleInnerShadowResolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	Protected Overrides Sub InitializeMetadata()
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadowStyleInnerShadow"
		End Get
	End Property
	
	''' <summary>
	''' Matches the result type id that action_noparam passes to its base constructor.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoShadowStyleType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' The parent resolver's Id followed by a dot and the lower-cased constant name.
			Return "office.msoshadowstyle.msoshadowstyleinnershadow"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowStyleType.Id, _
                IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            ' An access that carries any arguments is not handled by this action.
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' Fixed value 1. The sibling resolvers return 2 for OuterShadow and -2 for Mixed.
            Dim res = IntegerType.Result(1)
            ' Set Accessor.Result
            accessor.result = res
            ' Resolved is set before returning, so callers see the same result through the
            ' accessor and through the return value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
