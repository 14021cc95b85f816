''' <summary>
''' Holds the shared string names for the record kinds and lookup tables that the rest of the
''' program refers to.
''' </summary>
Module Constants

  Public Const Counterparty = "Counterparty"
  Public Const Warehouse = "Warehouse"
  Public Const Company = "Company"
  Public Const TradeTypeTable = "TradeType"
  Public Const EquipmentTypeTable = "EquipmentType"
  Public Const DriverTable = "Driver"

End Module
