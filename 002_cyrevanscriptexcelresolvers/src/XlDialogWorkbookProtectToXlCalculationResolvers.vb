' Exposes Excel script names as element resolvers. Each class is exported through MEF as an
' IElementResolver and registers one zero-parameter action in InitializeMetadata. Three classes
' stand for groups (XlCalcFor, XlCalculatedMemberType, XlCalculation): their action takes the
' Excel type as subject and yields a bare Result whose TypeId is the group's type ID. The other
' classes are members of a group or of the built-in dialog type: their action takes that group's
' type as subject and yields a fixed integer. Because a group's result type ID is the same ID its
' members take as subject, a script can go from Excel to a group element and then to one of its
' integer constants.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "xlDialogWorkbookProtect"
''' <summary>
''' The Export attribute lets a MEF container find this class under the IElementResolver contract,
''' so a resolver added without it is not picked up by composition that imports that contract.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlDialogWorkbookProtectResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	''' <summary>
	''' Registers the only action this resolver offers. Constant resolvers pass FixedResult, while
	''' the three group resolvers pass None; Execute here uses neither scope nor context and always
	''' returns 417.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	''' <summary>
	''' Nested in each resolver, so every action_noparam is a distinct type even though the same
	''' name repeats in each class.
	''' </summary>
	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		''' <summary>
		''' The arguments are the action name, the attributes, the subject type ID and the result
		''' type ID. The last two must match SubjectTypeIds and ResultTypeIds below: the built-in
		''' dialog type in, an integer out.
		''' </summary>
		Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.ID, IntegerType.ID)
		End Sub

		''' <summary>
		''' Accepts only an access with no parameters; any access that carries parameters gets False
		''' from this action.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		''' <summary>
		''' Ignores resolver, scope and context. It stores the integer 417 on the accessor, flags
		''' the accessor as resolved and returns the same object it stored.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			accessor.result = IntegerType.Result(417)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Name keeps the mixed-case spelling, while Id below is the all-lowercase dotted path.
	''' </summary>
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlDialogWorkbookProtect"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlBuiltInDialogType.ID
		End Get
	End Property
	''' <summary>
	''' Shared, so callers can reach the ID without an instance. TypeId returns it, and the path
	''' nests the member under excel.xlbuiltindialog.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlbuiltindialog.xldialogworkbookprotect"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' Every member constant in this file uses the image key constant; the three group resolvers
	''' return their own lowercase group name instead.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "xlDialogWorkbookTabSplit"
''' <summary>
''' Same shape as the protect resolver above; only Name, Id and the returned integer 415 differ.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlDialogWorkbookTabSplitResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.ID, IntegerType.ID)
		End Sub

		''' <summary>
		''' Only a bare reference matches; any parameter list makes this return False.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' 415 sits two below the protect dialog's 417. The values are not consecutive across
			' members, so each one has to be written out as a literal, not derived from a
			' neighbour.
			accessor.result = IntegerType.Result(415)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlDialogWorkbookTabSplit"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlBuiltInDialogType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' The lowercase form of Name appended to excel.xlbuiltindialog; it matches the pattern
			' used by the other dialog members.
			Return "excel.xlbuiltindialog.xldialogworkbooktabsplit"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "xlDialogWorkbookUnhide"
''' <summary>
''' Another dialog member constant with the same structure, returning 384.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlDialogWorkbookUnhideResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			' Subject and result here must stay equal to SubjectTypeIds and ResultTypeIds further
			' down in this class.
			MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.ID, IntegerType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Fixed value 384, returned whatever the scope or context holds.
			accessor.result = IntegerType.Result(384)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlDialogWorkbookUnhide"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlBuiltInDialogType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Follows the excel.xlbuiltindialog.<lowercase name> pattern shared by every dialog
			' member here.
			Return "excel.xlbuiltindialog.xldialogworkbookunhide"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "xlDialogWorkgroup"
''' <summary>
''' Dialog member resolver for xlDialogWorkgroup; the returned integer is 199.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlDialogWorkgroupResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.ID, IntegerType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Hard-coded 199. Changing it changes what every script sees for this name, since
			' nothing else computes it.
			accessor.result = IntegerType.Result(199)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlDialogWorkgroup"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Uses the same built-in dialog subject as the other dialog members, so all of them
			' resolve against one group type.
			Return ExcelXlBuiltInDialogType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlbuiltindialog.xldialogworkgroup"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "xlDialogWorkspace"
''' <summary>
''' Dialog member resolver for xlDialogWorkspace, returning 95.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlDialogWorkspaceResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.ID, IntegerType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' 95 is the smallest dialog value in this file; the order of the classes does not
			' follow their numeric values.
			accessor.result = IntegerType.Result(95)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlDialogWorkspace"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlBuiltInDialogType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Lowercase dotted path under the built-in dialog group, as for the other dialog
			' members.
			Return "excel.xlbuiltindialog.xldialogworkspace"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "xlDialogZoom"
''' <summary>
''' Last built-in dialog member in this file; it returns 256.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlDialogZoomResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.ID, IntegerType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Fixed integer 256, set on the accessor before it is flagged resolved.
			accessor.result = IntegerType.Result(256)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlDialogZoom"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlBuiltInDialogType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Lowercase form of xlDialogZoom under the excel.xlbuiltindialog prefix.
			Return "excel.xlbuiltindialog.xldialogzoom"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "xlAllValues"
''' <summary>
''' First member of the XlCalcFor group. Its subject is ExcelXlCalcForType, the type the XlCalcFor
''' resolver produces.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlAllValuesResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			' The subject here is ExcelXlCalcForType, not the dialog type. The result type is
			' still an integer, as for every constant.
			MyBase.New("noparam", attributes, ExcelXlCalcForType.ID, IntegerType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Returns 0. xlCalculatedMember also returns 0, but the two subjects differ, so the
			' same integer appears under two separate groups.
			accessor.result = IntegerType.Result(0)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlAllValues"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlCalcForType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Nested under excel.xlcalcfor, which is the Id of the XlCalcFor group resolver.
			Return "excel.xlcalcfor.xlallvalues"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "XlCalcFor"
''' <summary>
''' Group resolver for XlCalcFor. It yields an element typed as the group itself, not an integer, so
''' member names such as xlAllValues can then be resolved on it.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class XlCalcForResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' None rather than FixedResult: this action yields a typed Result with no value instead of
		' a constant.
		_actions.Add(New action_noparam(ResolverActionAttributes.None))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			' The subject is the Excel type and the result is ExcelXlCalcForType. That result ID
			' is the subject ID taken by xlAllValues, xlColGroups and xlRowGroups.
			MyBase.New("noparam", attributes, ExcelType.ID, ExcelXlCalcForType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		''' <summary>
		''' Builds a fresh Result on each call and sets only its TypeId. No value is attached, so
		''' the element serves only as a typed handle for its members.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim r As New Result()
			r.TypeId = ExcelXlCalcForType.ID
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlCalcFor"
		End Get
	End Property
	''' <summary>
	''' Must equal the result type ID passed to the action's base constructor.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlCalcForType.ID
		End Get
	End Property
	''' <summary>
	''' Subject is the top-level Excel type, unlike the member constants whose subject is this
	''' group.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Parent path for excel.xlcalcfor.xlallvalues, excel.xlcalcfor.xlcolgroups and
			' excel.xlcalcfor.xlrowgroups.
			Return "excel.xlcalcfor"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' Group resolvers use the lowercase group name as their image key instead of constant.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xlcalcfor"
		End Get
	End Property

End Class
#End Region

#Region "xlColGroups"
''' <summary>
''' XlCalcFor member that returns 2.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlColGroupsResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			' Subject ExcelXlCalcForType ties this constant to the XlCalcFor group element.
			MyBase.New("noparam", attributes, ExcelXlCalcForType.ID, IntegerType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' 2 here and 1 for xlRowGroups, so the two group members differ only by this literal.
			accessor.result = IntegerType.Result(2)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlColGroups"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlCalcForType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Dotted path under excel.xlcalcfor, matching the other members of that group.
			Return "excel.xlcalcfor.xlcolgroups"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "xlRowGroups"
''' <summary>
''' XlCalcFor member that returns 1.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlRowGroupsResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlCalcForType.ID, IntegerType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Returns 1, the same integer as xlCalculatedSet, which is kept apart by its different
			' subject type.
			accessor.result = IntegerType.Result(1)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlRowGroups"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Resolves only against the XlCalcFor group type, like xlAllValues and xlColGroups.
			Return ExcelXlCalcForType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlcalcfor.xlrowgroups"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "xlCalculatedMember"
''' <summary>
''' First member of the XlCalculatedMemberType group, returning 0.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlCalculatedMemberResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			' The subject is ExcelXlCalculatedMemberTypeType, with the doubled Type suffix that is
			' used in every reference to this type in the file.
			MyBase.New("noparam", attributes, ExcelXlCalculatedMemberTypeType.ID, IntegerType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' 0 again, as in xlAllValues, but under a different group subject.
			accessor.result = IntegerType.Result(0)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlCalculatedMember"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlCalculatedMemberTypeType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Nested under excel.xlcalculatedmembertype, which is the Id of the group resolver
			' that follows.
			Return "excel.xlcalculatedmembertype.xlcalculatedmember"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "XlCalculatedMemberType"
''' <summary>
''' Group resolver for XlCalculatedMemberType. Like XlCalcFor, it turns the Excel subject into a
''' typed group element that carries no value.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class XlCalculatedMemberTypeResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' None, matching the other group resolvers; only member constants are flagged FixedResult.
		_actions.Add(New action_noparam(ResolverActionAttributes.None))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			' The result type ID here is the subject that xlCalculatedMember and xlCalculatedSet
			' require, which links the group to its members.
			MyBase.New("noparam", attributes, ExcelType.ID, ExcelXlCalculatedMemberTypeType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		''' <summary>
		''' Returns a new, valueless Result typed as the group. Each call allocates its own
		''' instance.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim r As New Result()
			r.TypeId = ExcelXlCalculatedMemberTypeType.ID
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlCalculatedMemberType"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlCalculatedMemberTypeType.ID
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Parent path for the two calculated-member constants in this file.
			Return "excel.xlcalculatedmembertype"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			' Lowercase group name as image key, as for the other group resolvers.
			Return "xlcalculatedmembertype"
		End Get
	End Property

End Class
#End Region

#Region "xlCalculatedSet"
''' <summary>
''' Second XlCalculatedMemberType member; it returns 1.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlCalculatedSetResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlCalculatedMemberTypeType.ID, IntegerType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Fixed 1, the value next after xlCalculatedMember's 0 in this group.
			accessor.result = IntegerType.Result(1)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlCalculatedSet"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlCalculatedMemberTypeType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Lowercase dotted path under excel.xlcalculatedmembertype.
			Return "excel.xlcalculatedmembertype.xlcalculatedset"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "xlCalculationAutomatic"
''' <summary>
''' First member of the XlCalculation group, returning the negative integer -4105.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlCalculationAutomaticResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			' The subject is ExcelXlCalculationType, the result type of the XlCalculation group
			' resolver at the end of the file.
			MyBase.New("noparam", attributes, ExcelXlCalculationType.ID, IntegerType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' The negative literal -4105 is passed unchanged. Unlike the small values of the other
			' groups, these members are not counted up from 0.
			accessor.result = IntegerType.Result(-4105)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlCalculationAutomatic"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlCalculationType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Nested under excel.xlcalculation, the Id of the XlCalculation group resolver.
			Return "excel.xlcalculation.xlcalculationautomatic"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "xlCalculationManual"
''' <summary>
''' Second XlCalculation member, returning -4135.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class xlCalculationManualResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(ResolverActionAttributes.FixedResult))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlCalculationType.ID, IntegerType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' -4135 is 30 below xlCalculationAutomatic's -4105, so it has to be typed as its own
			' literal.
			accessor.result = IntegerType.Result(-4135)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlCalculationManual"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlCalculationType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Lowercase form of xlCalculationManual under the excel.xlcalculation prefix.
			Return "excel.xlcalculation.xlcalculationmanual"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

End Class
#End Region

#Region "XlCalculation"
''' <summary>
''' Group resolver for XlCalculation, the parent of the automatic and manual constants above.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class XlCalculationResolver
	Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' None, like the other two group resolvers in this file.
		_actions.Add(New action_noparam(ResolverActionAttributes.None))
	End Sub

	Public Class action_noparam
		Inherits cyrevan.script.common.ElementResolverAction

		Sub New(attributes As ResolverActionAttributes)
			' Excel subject in, ExcelXlCalculationType out. That output is the subject both
			' XlCalculation members need in order to resolve.
			MyBase.New("noparam", attributes, ExcelType.ID, ExcelXlCalculationType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params
				Return True
			End If

			Return False
		End Function

		''' <summary>
		''' Creates a Result with only TypeId set, giving a typed handle on which member names can
		''' resolve.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim r As New Result()
			r.TypeId = ExcelXlCalculationType.ID
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlCalculation"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' Must stay equal to the result type ID given to the action's base constructor.
			Return ExcelXlCalculationType.ID
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.ID
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Parent path for excel.xlcalculation.xlcalculationautomatic and
			' excel.xlcalculation.xlcalculationmanual.
			Return "excel.xlcalculation"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			' Image key is the lowercase group name, following the XlCalcFor and
			' XlCalculatedMemberType group resolvers.
			Return "xlcalculation"
		End Get
	End Property

End Class
#End Region
