' Exposes the EncryptionProvider text of an Excel workbook to scripts as a member that can be read
' or written. The exported resolver registers one action in InitializeMetadata. At run time
' CanHandle accepts a step only when the previous step in the chain produced a workbook, and
' Execute then reads or writes the property on the object that step holds. A read yields a string
' result, while a write hands the workbook result back so the chain can go on.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel

''' <summary>
''' The composition export lets a container find this class as an IElementResolver without it being
''' listed anywhere by hand.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class EncryptionProviderResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' excel.workbook.encryptionprovider
        Dim action_workbook_encryptionprovider = New action_workbook_encryptionprovider(ResolverActionAttributes.None)
        _actions.Add(action_workbook_encryptionprovider)

    End Sub

    Public Class action_workbook_encryptionprovider
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids passed here match what SubjectTypeIds and ResultTypeIds
            ' report, so a change to one side needs the same change on the other.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type id of the previous result. The resolver, scope
            ' and context arguments play no part.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The string goes through UndoubleQuotes first, so what is stored is that helper's
                ' output and not the raw script text.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim sval = accessor.prev.result.Obj
                sval.EncryptionProvider = val
                ' The previous result is returned instead of the assigned text, so the workbook
                ' stays the current value after an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sval = accessor.prev.result.Obj
                Dim val = sval.EncryptionProvider
                accessor.result = StringType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EncryptionProvider"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is Shared so the key can be read without an instance, and TypeId returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.encryptionprovider"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "encryptionprovider"
        End Get
    End Property

End Class
