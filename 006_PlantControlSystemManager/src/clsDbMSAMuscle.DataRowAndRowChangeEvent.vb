' Adds a way to set one column of the typed row to database null, and defines the event arguments
' that pair a typed row with the DataRowAction applied to it, for handlers of the row-change
' delegate declared on the data set class.
Imports PlantControlSystemManager.clsDbMSAMuscle
Imports System.Data.Common
Partial Friend NotInheritable Class clsDbMSAMuscle

#Region "Inner Classes"

    Partial Friend Class clsDrMSAMuscle
        Inherits DataRow

#Region "Variables Declaration"
#End Region

#Region " MSAMuscle methods "
        ''' <summary>
        ''' Stores Convert.DBNull, not Nothing, so DataRow null checks report the column as null;
        ''' the column object is taken from the row's typed table reference, so the row must have
        ''' been created by that table.
        ''' </summary>
        Public Sub SetfldMSAMuscleBaseYAKNull()
            Me(Me.m_dtMSAMuscle.fldMSAMuscleBaseYAKColumn) = Convert.DBNull
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Holds a row and its action, both set once in the constructor and exposed read-only, so a
    ''' handler cannot alter what the event reports.
    ''' </summary>
    Friend Class clsDtMSAMuscleRowChangeEventArgs : Inherits EventArgs

#Region "Variables Declaration"
        Private eventRow As clsDbMSAMuscle.clsDrMSAMuscle
        Private eventAction As DataRowAction
#End Region

#Region "Constructors"
        Public Sub New(ByVal row As clsDbMSAMuscle.clsDrMSAMuscle, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub
#End Region

#Region "Class Properties Declaration"
        Public ReadOnly Property Row() As clsDbMSAMuscle.clsDrMSAMuscle
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
#End Region


    End Class

#End Region

End Class
