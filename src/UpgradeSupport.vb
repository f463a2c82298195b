' Keeps shared default Access application and DAO engine instances for the whole program.
Option Strict Off
Option Explicit On
Module UpgradeSupport
    Friend AccessApplication_definst As New Access.Application
    Friend DAODBEngine_definst As New DAO.DBEngine
End Module
