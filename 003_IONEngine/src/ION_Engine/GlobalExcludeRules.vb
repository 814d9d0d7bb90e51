' Maps rows of global_exclude_rules onto BaseObj's CurrentRow through typed properties; each row
' pairs a FilterRules match type with a value and an optional description. No query of its own is
' defined here, so the row must be set up through BaseObj before the properties are used.
Option Strict On

Imports System.Data
Imports System.Data.SqlClient

Namespace ION_Engine
    Public Class GlobalExcludeRules
        Inherits BaseObj

        ''' <summary>
        ''' Kept in ef_rule as its integer, starting at 0; the getter casts without checking, so an
        ''' unknown number yields an unnamed FilterRules value.
        ''' </summary>
        Public Enum FilterRules
            [Equals] = 0
            StartsWith = 1
            EndsWith = 2
            Contains = 3
            DoesntContain = 4
        End Enum

        Private Const m_strTABLE_NAME As String = "global_exclude_rules"
        Private Const m_strFLD_ID As String = "ef_id_pk"
        Private Const m_strFLD_RULE As String = "ef_rule"
        Private Const m_strFLD_VALUE As String = "ef_value"
        Private Const m_strFLD_DESCRIPTION As String = "ef_description"

        Private Const m_strFIELD_LIST As String = "ef_id_pk" & _
                                                  ", ef_rule" & _
                                                  ", ef_value" & _
                                                  ", ef_description"

        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
        End Sub

        Friend Sub New()
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, Nothing)
        End Sub

        Friend Property Rule() As FilterRules
            Get
                Return CType(CInt(CurrentRow(m_strFLD_RULE)), FilterRules)
            End Get
            Set(ByVal Value As FilterRules)
                CurrentRow(m_strFLD_RULE) = Value
            End Set
        End Property

        Friend Property Value() As String
            Get
                Return CStr(CurrentRow(m_strFLD_VALUE))
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_VALUE) = Value
            End Set
        End Property

        Friend Property Description() As String
            Get
                ' Unlike Rule and Value, a NULL description is allowed and is returned as an empty
                ' string instead of making CStr throw.
                If CurrentRow.IsNull(m_strFLD_DESCRIPTION) Then
                    Return ""
                Else
                    Return CStr(CurrentRow(m_strFLD_DESCRIPTION))
                End If
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_DESCRIPTION) = CObj(Value)
            End Set
        End Property


    End Class
End Namespace
