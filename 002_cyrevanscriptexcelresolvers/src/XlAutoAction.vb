' Four MEF-exported resolvers expose fixed integer constants on the ExcelXlRunAutoMacroType
' subject: xlAutoOpen yields 1, xlAutoClose 2, xlAutoActivate 3 and xlAutoDeactivate 4. Each
' resolver registers one nested action_noparam in InitializeMetadata. That action accepts an
' accessor only when it carries no parameters, then stores the fixed integer on the accessor and
' flags it resolved. Their subject type is the result type produced by XlRunAutoMacroResolver, so
' a script reaches them by first resolving XlRunAutoMacro on an Excel subject and then naming one
' constant. The four classes are identical apart from name, id and value.
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition

''' <summary>
''' The Export attribute publishes this class under the IElementResolver contract, so a MEF
''' container composing that contract discovers it; without the attribute, that composition would
''' never see this constant.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAutoOpenResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each resolver in this file declares its own action_noparam. This is legal because nested
    ''' names are scoped to their outer class, so editing one copy leaves the others unchanged.
    ''' </summary>
    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    ' Arguments are the action name, the caller's attributes, the subject type id and the
		    ' result type id. The last two repeat the outer resolver's SubjectTypeIds and
		    ' ResultTypeIds, so change them together.
		    MyBase.New(
                "noparam",
                attributes,
                ExcelXlRunAutoMacroType.Id,
                IntegerType.Id
                )
	    End Sub

	    Public overrides Function CanHandle(resolver As IElementResolver,
							        scope As Scope,
                                    context As ElementContext,
                                    accessor As ElementAccessor) As Boolean
            ' Only a bare, parameterless use is accepted. Any use carrying arguments gets False,
            ' so this action declines it.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
	    End function
	        
	    Public overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' The value is fixed at 1; resolver, scope and context are never read, so the result
            ' is the same in every call.
            Dim res = IntegerType.Result(1)
            accessor.result = res
            ' The result is stored on the accessor before the resolved flag is set, and that same
            ' object is returned, so a caller can read either the return value or the accessor.
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    ' Registers the only action. ResolverActionAttributes.Constant marks it as a constant,
	    ' which agrees with the "constant" image key below; the type-level resolvers in the other
	    ' files pass None instead.
	    _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        ' Name keeps the mixed-case spelling, while Id below is the lowercase dotted form of
	        ' the same word.
	        Return "xlAutoOpen"
	    End Get
    End Property

    ''' <summary>
    ''' ResultTypeIds and SubjectTypeIds each hold one id here, and they must stay equal to the ids
    ''' handed to the action's constructor above.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return IntegerType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
	    Get
	        Return ExcelXlRunAutoMacroType.Id
	    End Get
    End Property


    ''' <summary>
    ''' Shared, so the id is readable without an instance. It extends XlRunAutoMacroResolver.Id,
    ''' "excel.xlrunautomacro", with the constant's lowercase name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
	    Get
	        Return "excel.xlrunautomacro.xlautoopen"
	    End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance and static forms can never disagree.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
	    Get
	        Return Id
	    End Get
    End Property

    ''' <summary>
    ''' All four constants in this file report the generic image key "constant" rather than a
    ''' per-type key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Same shape as xlAutoOpenResolver; only the name, the id and the returned integer differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAutoCloseResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    MyBase.New(
                "noparam",
                attributes,
                ExcelXlRunAutoMacroType.Id,
                IntegerType.Id
                )
	    End Sub
	
	    Public overrides Function CanHandle(resolver As IElementResolver,
							        scope As Scope,
                                    context As ElementContext,
                                    accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
	    End function
	        
	    Public overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' Fixed value 2, produced the same way as in xlAutoOpen.
            Dim res = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        Return "xlAutoClose"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return IntegerType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
	    Get
	        Return ExcelXlRunAutoMacroType.Id
	    End Get
    End Property


    Public Shared ReadOnly Property Id As String
	    Get
	        ' Same "excel.xlrunautomacro" prefix followed by the lowercase name.
	        Return "excel.xlrunautomacro.xlautoclose"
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

''' <summary>
''' Third copy of the pattern, returning 3.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAutoActivateResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    MyBase.New(
                "noparam",
                attributes,
                ExcelXlRunAutoMacroType.Id,
                IntegerType.Id
                )
	    End Sub
	
	    Public overrides Function CanHandle(resolver As IElementResolver,
							        scope As Scope,
                                    context As ElementContext,
                                    accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
	    End function
	        
	    Public overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' Fixed value 3; no input is inspected.
            Dim res = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        Return "xlAutoActivate"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return IntegerType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
	    Get
	        Return ExcelXlRunAutoMacroType.Id
	    End Get
    End Property


    Public Shared ReadOnly Property Id As String
	    Get
	        Return "excel.xlrunautomacro.xlautoactivate"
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

''' <summary>
''' Fourth copy of the pattern, returning 4.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAutoDeactivateResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    MyBase.New(
                "noparam",
                attributes,
                ExcelXlRunAutoMacroType.Id,
                IntegerType.Id
                )
	    End Sub
	
	    Public overrides Function CanHandle(resolver As IElementResolver,
							        scope As Scope,
                                    context As ElementContext,
                                    accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
	    End function
	        
	    Public overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' Fixed value 4; no input is inspected.
            Dim res = IntegerType.Result(4)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        Return "xlAutoDeactivate"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return IntegerType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
	    Get
	        Return ExcelXlRunAutoMacroType.Id
	    End Get
    End Property


    Public Shared ReadOnly Property Id As String
	    Get
	        ' Same "excel.xlrunautomacro" prefix followed by the lowercase name.
	        Return "excel.xlrunautomacro.xlautodeactivate"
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
