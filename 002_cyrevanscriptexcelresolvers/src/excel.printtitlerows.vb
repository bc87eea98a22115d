Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Returns the range containing the row or rows to repeat at the top of the worksheet when you print the
''' specified worksheet.
''' 
''' Returns or sets a range containing the row or rows to repeat at the top of the worksheet when you print the
''' specified worksheet.
''' 
''' Read/write Variant.
''' 
''' Remarks:
''' A setting can contain an R1C1-style range only if it refers to entire rows (for example, "$1:$2"). If you
''' specify a non-row range, an error occurs.
''' 
''' If the macro language setting is not the same as the user interface
''' setting, you'll get and set the values for this property using U.S.
''' English A1-style notation.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PrintTitleRowsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the only action, so the keyword applies only when the previous element
    ''' produced a page setup.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a0 As action_pagesetup_printtitlerows = New action_pagesetup_printtitlerows(0)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PrintTitleRows"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.printtitlerows"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "printtitlerows"
        End Get
    End Property

    Public Class action_pagesetup_printtitlerows
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("pagesetup", attributes, ExcelPageSetupType.Id, cyrevan.script.common.StringType.Id)
        End Sub

        ''' <summary>
        ''' The match depends only on the preceding result's type id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' One action serves both reading and writing. isSettingValue decides which branch
            ' runs.
            If accessor.isSettingValue Then
                ' The text goes to Excel without any check that it names whole rows. If Excel
                ' rejects it, the exception leaves this method before resolved is set.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim pagesetup = accessor.prev.result.Obj
                pagesetup.PrintTitleRows = value

                ' An assignment yields the page setup again rather than the row text, so the
                ' subject stays the result of the expression.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim pagesetup = accessor.prev.result.Obj
                Dim value = pagesetup.PrintTitleRows


                ' The Variant from Excel is wrapped as a string result, matching
                ' ResultTypeIds.
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
