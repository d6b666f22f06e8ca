Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Data.Entity.Core.Objects.DataClasses
Imports WeltaRex.v10ZalmetecModel

' Marks this assembly as holding the entity classes of the model (Model/ZalmetecToolsV6.csdl)
' and declares the three associations their navigation properties use.
<Assembly: EdmSchemaAttribute()>
<Assembly: EdmRelationshipAttribute("WeltaRex.v10ZalmetecModel", "FK_ZALMETEC_GRIDCAMPOS_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRID", RelationshipMultiplicity.One, GetType(ZALMETEC_GRID), "ZALMETEC_GRIDCAMPOS", RelationshipMultiplicity.Many, GetType(ZALMETEC_GRIDCAMPOS), True)>
<Assembly: EdmRelationshipAttribute("WeltaRex.v10ZalmetecModel", "FK_ZALMETEC_GRIDOPCIONES_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRID", RelationshipMultiplicity.One, GetType(ZALMETEC_GRID), "ZALMETEC_GRIDOPCIONES", RelationshipMultiplicity.Many, GetType(ZALMETEC_GRIDOPCIONES), True)>
<Assembly: EdmRelationshipAttribute("WeltaRex.v10ZalmetecModel", "FK_ZALMETEC_GRIDEXCEPCIONES_ZALMETEC_GRIDOPCIONES_ZALMETEC_CODOPCION", "ZALMETEC_GRIDOPCIONES", RelationshipMultiplicity.One, GetType(ZALMETEC_GRIDOPCIONES), "ZALMETEC_GRIDEXCEPCIONES", RelationshipMultiplicity.Many, GetType(ZALMETEC_GRIDEXCEPCIONES), True)>
