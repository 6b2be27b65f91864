Imports System.Data

Partial Friend NotInheritable Class clsRalbetoDbSpecials
  Inherits Object
  Partial Friend Class clsRalbetoDtSpecials
    Inherits TypedTableBase(Of clsRalbetoDbSpecials.clsRalbetoDrSpecials)

    ''' <summary>
    ''' One DataColumn for each field selected by the Fill methods of clsRalbetoDbSpecials.
    ''' </summary>
    Private m_dcSpecialID As DataColumn
    Private m_dcSpecialDescription As DataColumn
    Private m_dcSpecialStartDate As DataColumn
    Private m_dcSpecialEndDate As DataColumn
    Private m_dcSpecialActive As DataColumn
    Private m_dcSpecialAllLevels As DataColumn

  End Class
End Class
