Option Explicit On
Option Strict On

Imports System

' modeImpression A4
Public Enum ProcessA4Mode
    Undefined
    Print
    Email
    PrintAndMail
    EmailDirect ' via interface mail
End Enum


' mode de sortie des tickets
Public Enum SortieTicketMode
    Mail
    Printer
    MailAndPrinter
End Enum


' pseudo id caisse
Public Enum SpecialIdCaisseEnum
    ''' <summary>
    ''' Real till ids are positive; zero or below marks a special state.
    ''' </summary>
    Closed = -2         ' journée fermée
    Disconnected = -1   ' état déconnecté
    NewDay = 0          ' écran de jounée ouverte
                        ' > 0                        id caisse sur les autres écrans
End Enum

''' <summary>
''' Order sets grid column indices from 0; lastCol equals the column count, so insert new columns
''' before it.
''' </summary>
Friend Enum artColDef
    idCaisse
    numVente
    idArt
    fourn
    cat
    scat
    model
    crit
    coul
    tail
    longueur
    etat
    qte
    pVendu
    pVente
    pAchat
    remise
    remisePourcent
    motifRemise
    qttStock
    stock2
    modeRegl
    vendeur
    heure
    lastCol
End Enum

Public Enum reglCompColDef
    libelle
    montant
    encaisse
    rendu
    dateChq
    typeRegl
    renduEuro
    idAvAcCc
    lastCol
End Enum
