' Lets a script read or assign the Ignore flag of an Excel error object. The resolver is exported
' through MEF as an IElementResolver, reports the error type as its subject and a boolean as its
' result, and registers one nested action. That action applies only when the previous step
' produced an error value. It then writes the accessor's boolean into Ignore and keeps the error
' object as the result, or reads Ignore and returns it as a boolean.
Option Explicit On

Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Represents the Ignore member of the Excel.Error object.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class IgnoreResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same text as the Ignore property used on the subject object in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Ignore"
        End Get
    End Property

    ''' <summary>
    ''' The subject is the error type; CanHandle in the nested action checks this same id.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelErrorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so callers can read the id without an instance; TypeId returns it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.ignore"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return IgnoreResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "ignore"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        '' //////////////////////////////////////////////////////////////////
        ''
        '' Initialize common Actions
        ''
        '' //////////////////////////////////////////////////////////////////
        Dim a1 As New action_error_ignore(0)
        ' Only one action exists, built with attribute value 0 and no parameters, so no arguments
        ' are expected.
        _actions.Add(a1)
    End Sub

    Public Class action_error_ignore
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the "error" category, the attributes, and the same subject and
            ' result ids reported above.
            MyBase.New("error", attributes, ExcelErrorType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous step's result type id decides acceptance.
            If accessor.prev.result.TypeId = ExcelErrorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The boolean is converted to text by CStr and then passed through UndoubleQuotes.
                ' A False value arrives as "False".
                Dim param1 As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                With accessor.prev.result.Obj
                    .Ignore = param1
                End With
                ' After a write, the chain keeps the error object as its result rather than the
                ' written flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    ' returns 'Object' type
                    Dim retVal = .Ignore
                    ' The value read from Ignore is wrapped as a boolean result, and resolved is
                    ' set as in the write branch.
                    accessor.result = BooleanType.Result(retVal)
                    accessor.resolved = True
                End With
            End If
            ' Returns the result stored on the accessor by whichever branch ran.
            Return accessor.result
        End Function

    End Class

End Class
