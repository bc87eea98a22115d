' Lets scripts read or set the PhoneticCharacters text of an Excel Characters object as a string
' element. The one action applies when the previous result is an ExcelCharactersType. Its Execute
' reads or writes PhoneticCharacters on that object through late binding. A write keeps the
' Characters object as the result, and a read returns the text wrapped as a StringType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported via MEF as IElementResolver so the host can discover it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PhoneticCharactersResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_characters_phoneticcharacters As New action_characters_phoneticcharacters(ResolverActionAttributes.None)
        _actions.Add(action_characters_phoneticcharacters)
    End Sub

    Public Class action_characters_phoneticcharacters
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("characters", attributes, ExcelCharactersType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Boolean

            ' Any Characters result qualifies, because only the previous step's TypeId is checked.
            If accessor.prev.result.TypeId = ExcelCharactersType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The script value is already a string, so StrVal goes straight to UndoubleQuotes
                ' with no CStr, unlike the numeric and Boolean resolvers.
                Dim scriptUndoubleQuotes As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim item As Object = accessor.prev.result.Obj
                item.PhoneticCharacters = scriptUndoubleQuotes
                ' Returning the previous result keeps the Characters object as the subject for the
                ' next step.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim item1 As Object = accessor.prev.result.Obj
                Dim phoneticCharacters As Object = item1.PhoneticCharacters
                ' The late-bound value is passed through CStr before StringType.Result, so a
                ' non-string return is turned into text first.
                accessor.result = StringType.Result(CStr(phoneticCharacters))
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PhoneticCharacters"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelCharactersType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' The Shared Id "excel.phoneticcharacters" is the same string TypeId reports for an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.phoneticcharacters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "phoneticcharacters"
        End Get
    End Property
End Class
