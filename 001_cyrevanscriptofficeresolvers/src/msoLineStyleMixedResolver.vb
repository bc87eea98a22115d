' Resolves msoLineStyleMixed, read from an OfficeMsoLineStyleType subject, to the integer -2. It
' shares that value with msoLineDashStyleMixed but belongs to the line-style type.
' InitializeMetadata adds a single hidden action, whose CanHandle and Execute do the resolving.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoLineStyleMixedResolver

	Inherits AbstractOfficeResolver

   Public Class action_noparam
     Inherits ElementResolverAction

     Public Sub New( _
       ByVal attributes As ResolverActionAttributes _
     )
       ' The subject id is the line-style type; it must agree with SubjectTypeIds below, as the
       ' result id must with ResultTypeIds.
       MyBase.New("noparam", _
           attributes, _
           OfficeMsoLineStyleType.Id, _
           IntegerType.Id _
       )
     End Sub

     Public Overrides Function CanHandle( _
       ByVal resolver As IElementResolver, _
       ByVal scope As Scope, _
       ByVal context As ElementContext, _
       ByVal accessor As ElementAccessor _
     ) As Boolean
       ' Parameters of any kind make this action decline.
       If (accessor.Has0Params()) Then
         Return True
       End If
       Return False
     End Function

     Public Overrides Function Execute( _
       ByVal resolver As IElementResolver, _
       ByVal scope As Scope, _
       ByVal context As ElementContext, _
       ByVal accessor As ElementAccessor _
     ) As Object

       ' should resolve a value

       Dim result As result = IntegerType.Result(-2)
       ' The -2 result is stored on the accessor, resolved is set to True, and the stored object
       ' is returned.
       accessor.result = result
       accessor.resolved = True
       Return accessor.result
     End Function

   End Class

	Protected Overrides Sub InitializeMetadata()
		Dim actionInstance As ElementResolverAction

		' The action is created with HiddenFromUserCompletion.
		actionInstance = New action_noparam(ResolverActionAttributes.HiddenFromUserCompletion)
		_actions.Add(actionInstance)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoLineStyleMixed"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoLineStyleType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' The id nests under office.msolinestyle, as msoLineSingle's does.
			Return "office.msolinestyle.msolinestylemixed"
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
End Class
