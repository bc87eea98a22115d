' Lets a script read or assign the IgnoreMixedDigits setting of an Excel spelling-options object.
' The resolver is exported through MEF as an IElementResolver and describes itself through string
' properties for its name, subject, result and image key. Its InitializeMetadata adds one nested
' action. That action runs only when the previous step's result carries the spelling-options type
' id. On a set it writes the accessor's boolean into the object; otherwise it reads the setting
' back and wraps it as a boolean result.
Option Explicit On

Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Represents the IgnoreMixedDigits member of the Excel.SpellingOptions object.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class IgnoreMixedDigitsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Matches the property name that Execute reads and writes on the subject object.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IgnoreMixedDigits"
        End Get
    End Property

    ''' <summary>
    ''' Must stay equal to the id tested in the nested action's CanHandle, otherwise the reported
    ''' subject and the actual check would disagree.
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
    ''' Shared so the id can be used without an instance; the instance TypeId returns this value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.ignoremixeddigits"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return IgnoreMixedDigitsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "ignoremixeddigits"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        '' //////////////////////////////////////////////////////////////////
        ''
        '' Initialize common Actions
        ''
        '' //////////////////////////////////////////////////////////////////
        Dim a1 As New action_spellingoptions_ignoremixeddigits(0)
        ' This is the single action, created with attribute value 0 and given no parameters, so
        ' scripts call the member without arguments.
        _actions.Add(a1)
    End Sub

    Public Class action_spellingoptions_ignoremixeddigits
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the category text plus the same subject and result ids the outer
            ' resolver reports.
            MyBase.New("spellingoptions", attributes, ExcelSpellingOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision depends only on the previous step's result type id. The other arguments
            ' are not consulted.
            If accessor.prev.result.TypeId = ExcelSpellingOptionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' CStr turns the boolean into text before UndoubleQuotes runs on it. A False
                ' value, for example, arrives as "False".
                Dim param1 As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                With accessor.prev.result.Obj
                    .IgnoreMixedDigits = param1
                End With
                ' On a write, the chain keeps the spelling-options object as its result instead of
                ' the value that was written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    ' returns 'Object' type
                    Dim retVal = .IgnoreMixedDigits
                    ' The read value is wrapped as a boolean result, and resolved is set on this
                    ' branch as on the write branch.
                    accessor.result = BooleanType.Result(retVal)
                    accessor.resolved = True
                End With
            End If
            ' The same object that was stored in accessor.result is handed back to the caller.
            Return accessor.result
        End Function

    End Class

End Class
