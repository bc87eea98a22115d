' Supplies the integer constant msoShadowStyleOuterShadow as a member of the shadow style type. A
' single Static action is registered in InitializeMetadata, and it accepts only parameterless
' access. Its Execute wraps 2 with IntegerType.Result, places it on the accessor, flags the
' accessor resolved and returns that object. Its subject type, OfficeMsoShadowStyleType.Id, is the
' result type of MsoShadowStyleResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoShadowStyleOuterShadowResolver 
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
			Return "msoShadowStyleOuterShadow"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' The same IntegerType.Id that the action hands to its base constructor as the result
			' type.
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
			' The parent resolver's Id extended by a dot and the lower-cased constant name.
			Return "office.msoshadowstyle.msoshadowstyleoutershadow"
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
				
            ' Parameterless access only. Passing any argument makes this action decline the
            ' access.
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' Fixed value 2, next to 1 for InnerShadow and -2 for Mixed in the sibling resolvers.
            Dim res = IntegerType.Result(2)
            ' Set Accessor.Result
            accessor.result = res
            ' Marking the accessor resolved before returning means the accessor and the return
            ' value hold the same result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
