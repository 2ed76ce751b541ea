' Holds the date, number and text values passed to and from the picker dialogs, normalising dates
' and numbers as they are assigned while text passes through unchanged.
Option Strict On
Public Class cPickerClass

    'Private variables to hold values for properties.
    Private m_DatePicker As String
    Private m_NumberPicker As String
    Private m_TextPicker As String


    Public Sub New()
        m_DatePicker = Now.ToShortDateString
        m_NumberPicker = ""
        m_TextPicker = ""
    End Sub

    Public Property DatePicker() As String
        Get
            DatePicker = m_DatePicker
        End Get
        Set(ByVal value As String)
            'set the value if it is a valid date, otherwise value doesn't change
            Dim myBaseDate As Date
            If IsDate(value) Then
                m_DatePicker = value
            ElseIf IsNumeric(value) Then
                ' A numeric value counts as days from 30 December 1899, so "2" becomes 1 January
                ' 1900 as a short date.
                myBaseDate = DateSerial(1899, 12, 30)
                m_DatePicker = myBaseDate.AddDays(CDbl(value)).ToShortDateString
            Else
                ' Any other input, including an empty string, resets the value to today's date.
                m_DatePicker = Now.ToShortDateString
            End If
        End Set
    End Property

    Public Property NumberPicker() As String
        Get
            NumberPicker = m_NumberPicker
        End Get
        Set(ByVal value As String)
            If IsNumeric(value) Then
                m_NumberPicker = value
            Else
                ' Non-numeric input, including an empty string, clears the value.
                m_NumberPicker = ""
            End If
        End Set
    End Property

    Public Property TextPicker() As String
        Get
            TextPicker = m_TextPicker
        End Get
        Set(ByVal value As String)
            m_TextPicker = value
        End Set
    End Property

End Class
