' Holds the result of a service call: a success flag, a message and an untyped return value. Each
' is exposed as an Overridable property over its own private field, so derived classes can change
' how it is read or set. No logic links the three; they start as False, Nothing and Nothing.
Imports System.Web.UI

Public Class AttWebResponseEx

#Region "Properties"

    Private m_success As Boolean
    Private m_message As String
    Private m_returnValue As Object

#End Region

#Region "Implementation"


    Public Overridable Property Success() As Boolean
        Get
            Return m_success
        End Get
        Set(ByVal value As Boolean)
            m_success = value
        End Set
    End Property

    Public Overridable Property Message() As String
        Get
            Return m_message
        End Get
        Set(ByVal value As String)
            m_message = value
        End Set
    End Property

    Public Overridable Property ReturnValue() As Object
        Get
            Return m_returnValue
        End Get
        Set(ByVal value As Object)
            m_returnValue = value
        End Set
    End Property

#End Region
End Class
