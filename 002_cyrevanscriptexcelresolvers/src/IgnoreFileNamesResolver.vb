' Lets a script read or assign the IgnoreFileNames setting of an Excel spelling-options object.
' The class is exported through MEF as an IElementResolver and reports its name, subject type id,
' result type id and image key. InitializeMetadata registers one nested action. That action
' accepts a step only when the previous step produced a spelling-options value. It then either
' writes the accessor's boolean into the setting or reads the setting back as a boolean result.
Option Explicit On

Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Represents the IgnoreFileNames member of the Excel.SpellingOptions object.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class IgnoreFileNamesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same text as the property that Execute reads and writes on the subject object.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IgnoreFileNames"
        End Get
    End Property

    ''' <summary>
    ''' The subject id here matches the one the nested action checks in CanHandle, so the metadata
    ''' and the run-time test agree.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSpellingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns this same string for the
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.ignorefilenames"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return IgnoreFileNamesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "ignorefilenames"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        '' //////////////////////////////////////////////////////////////////
        ''
        '' Initialize common Actions
        ''
        '' //////////////////////////////////////////////////////////////////
        Dim a1 As New action_spellingoptions_ignorefilenames(0)
        ' One action is registered, with attribute value 0 and no parameters added, so the member
        ' takes no arguments.
        _actions.Add(a1)
    End Sub

    Public Class action_spellingoptions_ignorefilenames
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the category text, the attributes, and the same subject and result type ids
            ' that the outer class reports.
            MyBase.New("spellingoptions", attributes, ExcelSpellingOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result is tested. Resolver, scope and
            ' context are ignored, so any chain ending in a spelling-options value qualifies.
            If accessor.prev.result.TypeId = ExcelSpellingOptionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The boolean is turned into text before it is assigned. For example, True becomes
                ' "True" through CStr, which is then passed through UndoubleQuotes.
                Dim param1 As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                With accessor.prev.result.Obj
                    .IgnoreFileNames = param1
                End With
                ' After a write, the result remains the spelling-options object rather than the
                ' assigned value, so a following step works on the same subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    ' returns 'Object' type
                    Dim retVal = .IgnoreFileNames
                    ' The value read from the object is wrapped as a boolean result. Both branches
                    ' mark the accessor as resolved.
                    accessor.result = BooleanType.Result(retVal)
                    accessor.resolved = True
                End With
            End If
            ' Returns the value just stored in accessor.result, whichever branch ran.
            Return accessor.result
        End Function

    End Class

End Class
