' Adds a SetPasswordEncryptionOptions operation for workbook elements. InitializeMetadata
' describes four parameters, all typed as plain objects: provider, algorithm, key length and file
' properties. The action's Execute finds the accessor's argument count, from zero to four, and
' calls the workbook's SetPasswordEncryptionOptions with that many parsed arguments. It passes the
' workbook result through as the step's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class SetPasswordEncryptionOptionsResolver
	Inherits AbstractExcelResolver

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "SetPasswordEncryptionOptions"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWorkbookType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return EmptyType.Id
		End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.setpasswordencryptionoptions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "setpasswordencryptionoptions"
        End Get
    End Property

    ''' <summary>
    ''' The order of the parameters here fixes each argument's position: provider is param1,
    ''' algorithm is param2, key length is param3 and file properties is param4.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act0 As New action_workbook_setpasswordencryptionoptions(0)
        Dim p0 As ElementResolverParameter = New ElementResolverParameter("PasswordEncryptionProvider", ObjectType.Id, False)
        act0.Add(p0)
        Dim p1 As ElementResolverParameter = New ElementResolverParameter("PasswordEncryptionAlgorithm", ObjectType.Id, False)
        act0.Add(p1)
        Dim p2 As ElementResolverParameter = New ElementResolverParameter("PasswordEncryptionKeyLength", ObjectType.Id, False)
        act0.Add(p2)
        Dim p3 As ElementResolverParameter = New ElementResolverParameter("PasswordEncryptionFileProperties", ObjectType.Id, False)
        act0.Add(p3)
		_actions.Add(act0)
	End Sub

	Public Class action_workbook_setpasswordencryptionoptions
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' The HasNParams checks are tried in order from zero to four, and the first one that
		''' matches decides the branch; arguments are parsed with ScriptUtils.ParseAccessorParam in
		''' position order. For example, a call with two script arguments takes the Has2Params
		''' branch and passes only provider and algorithm. With five or more arguments, no branch
		''' runs and the existing accessor.result is returned without setting resolved.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
				If accessor.Has0Params Then
					Dim obj = accessor.prev.result.Obj
				obj.SetPasswordEncryptionOptions()
            ' Every branch keeps the previous workbook result as this step's result and marks the
            ' accessor as resolved.
            accessor.result = accessor.prev.result
                accessor.resolved = True
			ElseIf accessor.Has1Params Then
				Dim obj = accessor.prev.result.Obj
				Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
				obj.SetPasswordEncryptionOptions(p0)
            accessor.result = accessor.prev.result
                accessor.resolved = True
			ElseIf accessor.Has2Params Then
				Dim obj = accessor.prev.result.Obj
				Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
				obj.SetPasswordEncryptionOptions(p0,p1)
            accessor.result = accessor.prev.result
                accessor.resolved = True
			ElseIf accessor.Has3Params Then
				Dim obj = accessor.prev.result.Obj
				Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
				obj.SetPasswordEncryptionOptions(p0,p1,p2)
            accessor.result = accessor.prev.result
                accessor.resolved = True
			ElseIf accessor.Has4Params Then
				Dim obj = accessor.prev.result.Obj
				Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
				obj.SetPasswordEncryptionOptions(p0,p1,p2,p3)
            accessor.result = accessor.prev.result
                accessor.resolved = True
			End If
            Return accessor.result
		End Function
	End Class


End Class
