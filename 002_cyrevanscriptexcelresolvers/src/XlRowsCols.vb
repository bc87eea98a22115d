' Three MEF-exported resolvers cover one small type. XlRowColResolver turns a parameterless
' XlRowCol on an ExcelType subject into a value-less Result typed ExcelXlRowColType. On that
' subject, xlRowsResolver yields the integer 1 and xlColumnsResolver yields 2. Each class
' registers one nested action_noparam that accepts only parameterless use, stores its result on
' the accessor, marks it resolved and returns it. The two constants are marked Constant, and the
' type resolver is marked None.
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition

''' <summary>
''' Export under IElementResolver lets a MEF container discover this resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColumnsResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    ' Subject ExcelXlRowColType and result IntegerType, matching the outer SubjectTypeIds
		    ' and ResultTypeIds.
		    MyBase.New(
                "noparam",
                attributes,
                ExcelXlRowColType.Id,
                IntegerType.Id
                )
	    End Sub

	    Public overrides Function CanHandle(resolver As IElementResolver,
							        scope As Scope,
                                    context As ElementContext,
                                    accessor As ElementAccessor) As Boolean
            ' Parameterless use only; anything with arguments is declined with False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
	    End function
	        
	    Public overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' Columns give 2 while rows, declared after this, give 1, so source order does not
            ' follow value order; keep each value tied to its own name when editing.
            Dim res = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    ' Constant attribute, matching the "constant" image key below.
	    _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        Return "xlColumns"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return IntegerType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
	    Get
	        Return ExcelXlRowColType.Id
	    End Get
    End Property


    Public Shared ReadOnly Property Id As String
	    Get
	        ' Extends XlRowColResolver.Id, "excel.xlrowcol", with the lowercase constant name.
	        Return "excel.xlrowcol.xlcolumns"
	    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
	    Get
	        ' Returns the shared Id so both forms agree.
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
''' Same pattern as xlColumnsResolver with value 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRowsResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    MyBase.New(
                "noparam",
                attributes,
                ExcelXlRowColType.Id,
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
            ' Fixed value 1; no input is read.
            Dim res = IntegerType.Result(1)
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
	        Return "xlRows"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return IntegerType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
	    Get
	        Return ExcelXlRowColType.Id
	    End Get
    End Property


    Public Shared ReadOnly Property Id As String
	    Get
	        ' Same "excel.xlrowcol" prefix plus the lowercase name.
	        Return "excel.xlrowcol.xlrows"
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
''' Type-level resolver whose result type is the subject of the two constants above.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlRowColResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    ' The result id here must equal the subject id of xlRowsResolver and xlColumnsResolver
		    ' for the chain to connect.
		    MyBase.New(
                "noparam",
                attributes,
                ExcelType.Id,
		        ExcelXlRowColType.Id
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
            ' A fresh Result with only TypeId set is built each call, so it carries a type and no
            ' value.
            Dim res = New Result()
            res.TypeId = ExcelXlRowColType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    ' None rather than Constant, since a type is produced.
	    _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        Return "XlRowCol"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlRowColType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
	    Get
	        Return "excel.xlrowcol"
	    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
	    Get
	        Return Id
	    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Type-specific image key instead of "constant".
            Return "xlrowcol"
        End Get
    End Property

End Class
