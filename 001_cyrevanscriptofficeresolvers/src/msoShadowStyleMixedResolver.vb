' Supplies the integer constant msoShadowStyleMixed as a member of the shadow style type.
' InitializeMetadata registers one Static action that accepts only parameterless access. Its
' Execute wraps -2 with IntegerType.Result, stores it on the accessor, flags the accessor resolved
' and returns the stored object. The subject type is OfficeMsoShadowStyleType.Id, the same id that
' MsoShadowStyleResolver produces as its result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoShadowStyleMixedResolver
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
			Return "msoShadowStyleMixed"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' Agrees with the IntegerType.Id that action_noparam passes as its result type.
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
			' Built as the parent Id "office.msoshadowstyle" plus a dotted, lower-cased constant
			' name.
			Return "office.msoshadowstyle.msoshadowstylemixed"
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
				
            ' True only for an access with no parameters. Any argument leaves this constant
            ' unresolved by this action.
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' The only negative value among the sibling constants: InnerShadow is 1 and
            ' OuterShadow is 2.
            Dim res = IntegerType.Result(-2)
            ' Set Accessor.Result
            accessor.result = res
            ' The result is stored before resolved is set, and the accessor's result is what gets
            ' returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
