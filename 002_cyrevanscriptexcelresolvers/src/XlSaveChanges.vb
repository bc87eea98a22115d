Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition

''' <summary>
''' Resolves xlSaveChanges to 1 on an XlSaveAction value. xlDoNotSaveChanges below yields 2, and the
''' two must stay distinct.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlSaveChangesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Nested action that performs the actual resolution; because it is nested,
    ''' xlDoNotSaveChangesResolver can reuse the name action_noparam without a clash.
    ''' </summary>
    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    ' The ids must match SubjectTypeIds and ResultTypeIds. Since the subject is
		    ' XlSaveAction, this resolves only after that group has.
		    MyBase.New(
                "noparam",
                attributes,
                ExcelXlSaveActionType.Id,
                IntegerType.Id
                )
	    End Sub
	
	    ''' <summary>
	    ''' The resolver, scope and context arguments are ignored, so the decision rests only on the
	    ''' accessor's parameter count.
	    ''' </summary>
	    Public overrides Function CanHandle(resolver As IElementResolver,
							        scope As Scope,
                                    context As ElementContext,
                                    accessor As ElementAccessor) As Boolean
            ' Only a bare name resolves; any argument makes this return False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
	    End function
	        
	    ''' <summary>
	    ''' Scope and context are not read, so every bare xlSaveChanges reference yields the same
	    ''' Integer result.
	    ''' </summary>
	    Public overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' This is a fixed value, and changing it changes what scripts asking to save receive.
            Dim res = IntegerType.Result(1)
            ' The result is stored on the accessor before the flag is set, so the value returned
            ' below is the same object the accessor now holds.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    ''' <summary>
    ''' Adds the one action this resolver owns to the inherited _actions list, so a reference with
    ''' arguments finds no action here to handle it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
	    _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        ' The script-facing spelling keeps its mixed case, while Id uses the lowercased form.
	        Return "xlSaveChanges"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return IntegerType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
	    Get
	        Return ExcelXlSaveActionType.Id
	    End Get
    End Property


    Public Shared ReadOnly Property Id As String
	    Get
	        ' The group id plus the lowercased name: "excel.xlsaveaction" + ".xlsavechanges".
	        Return "excel.xlsaveaction.xlsavechanges"
	    End Get
    End Property

    ''' <summary>
    ''' Forwards to the shared Id, so looking up the instance and looking up the type give the same
    ''' string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
	    Get
	        Return Id
	    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Same key as xlDoNotSaveChangesResolver, given alongside the Constant action
            ' attribute set in InitializeMetadata.
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' xlDoNotSaveChanges with value 2. It has the same shape as xlSaveChangesResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDoNotSaveChangesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Mirrors the action in xlSaveChangesResolver; only the number produced in Execute differs.
    ''' </summary>
    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    MyBase.New(
                "noparam",
                attributes,
                ExcelXlSaveActionType.Id,
                IntegerType.Id
                )
	    End Sub
	
	    ''' <summary>
	    ''' A reference with any argument, such as xlDoNotSaveChanges(1), is rejected, so only the
	    ''' bare name resolves.
	    ''' </summary>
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
            ' Must differ from the 1 of xlSaveChanges.
            Dim res = IntegerType.Result(2)
            ' As in xlSaveChanges, the stored result and the returned object are one and the same.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    ' Registers with the same Constant attribute that xlSaveChanges uses, as the only action.
	    _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        ' Spelled with mixed case for scripts, while Id below holds the lowercased form.
	        Return "xlDoNotSaveChanges"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return IntegerType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
	    Get
	        Return ExcelXlSaveActionType.Id
	    End Get
    End Property


    Public Shared ReadOnly Property Id As String
	    Get
	        ' Built by the same rule as xlSaveChanges: "excel.xlsaveaction" plus "." plus the
	        ' lowercased Name "xldonotsavechanges".
	        Return "excel.xlsaveaction.xldonotsavechanges"
	    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
	    Get
	        ' Keeps the instance TypeId and the shared Id identical.
	        Return Id
	    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

End Class
