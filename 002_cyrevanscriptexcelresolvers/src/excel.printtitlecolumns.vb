Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Returns the range containing the column or columns to repeat on the left side of the worksheet when you print the specified worksheet.
''' 
''' Returns or sets a range containing the column or columns to repeat on the left side of the worksheet when you
''' print the specified worksheet.
''' 
''' Read/write Variant.
''' 
''' Remarks:
''' A setting can contain an R1C1-style range only if it refers to entire columns (for example, "$A:$B"). If you
''' specify a non-columnar range, an error occurs.
''' 
''' If the macro language setting is not the same as the user interface setting, you'll get and set the values
''' for this property using U.S. English A1-style notation.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PrintTitleColumnsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the only action, so the keyword resolves only against a page setup subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a0 As action_pagesetup_printtitlecolumns = New action_pagesetup_printtitlecolumns(0)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PrintTitleColumns"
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
            Return "excel.printtitlecolumns"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "printtitlecolumns"
        End Get
    End Property

    Public Class action_pagesetup_printtitlecolumns
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("pagesetup", attributes, ExcelPageSetupType.Id, cyrevan.script.common.StringType.Id)
        End Sub

        ''' <summary>
        ''' Only the preceding result's type id is tested; the other arguments are unused.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Reading and assigning share one action, and isSettingValue picks the branch.
            If accessor.isSettingValue Then
                ' No range check happens here. Anything Excel rejects, such as a non-column
                ' range, raises from the assignment below before resolved is set.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim pagesetup = accessor.prev.result.Obj
                pagesetup.PrintTitleColumns = value

                ' After an assignment the result is the page setup itself, not the new range
                ' text, so the expression still yields its subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim pagesetup = accessor.prev.result.Obj
                Dim value = pagesetup.PrintTitleColumns

                ' Excel hands the value back as a Variant. It is wrapped as a string result to
                ' match ResultTypeIds.
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
