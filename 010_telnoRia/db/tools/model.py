#!/usr/bin/env python3
"""Writes the EF model of CurrentDatabase (src/Data Model/Model1.csdl, .ssdl, .msl) and db/schema.sql.

Inputs: properties.tsv (PropertyDump over telnoRia.dll), the sets of CurrentDatabase (DbSet properties) and
the function wrappers of src/CurrentDatabase*.vb (ExecuteFunction and their
ObjectParameter names). Procedures: the table P below, in their plainest form.
Run from this folder: python3 model.py properties.tsv
"""
import re, glob, json, collections, os, sys
HERE=os.path.dirname(os.path.abspath(__file__))
SRC=os.path.join(HERE,'..','..','src')+'/'
OUT=os.path.join(HERE,'..','..')+'/'
props=collections.defaultdict(list)
for l in open(sys.argv[1] if len(sys.argv)>1 else 'properties.tsv'):
    t,n,ty,nul=l.rstrip('\n').split('\t'); props[t].append((n,ty,nul=='1'))
# The pieces in the order the model was written from: a function's parameters keep the order of the first piece naming them.
PIECES='''InsertSystemDefaultsAndDynVarsFromEntities LabelConfigEntitiesAndConstructors DbSets MaterialsInsertAndSelect
 PartRecordInsertAndSelect PartRecordUpdateAndScrapDelete ScrapInsertSelectAndUpdate SystemDefaultsInsertAndSelect
 SystemDefaultsUpdateAndDeleteAuditTrailToExcLayer DeleteAndGetProcedures PartRecordInsertFromEntity InsertDynVarsToMatCrossRef
 InsertMaterialsToOutsideLayers InsertPartRecordAndScrap InsertSystemDefaultsToWizFormat UpdateAuditTrailToIncLayer
 UpdateLabelCaptionsToOutsideLayers UpdatePartRecordAndScrap UpdateSystemDefaultsToUserButtons LogEntrySysVarAndLimitCheckerProcedures
 LayerAndLookupProcedures PartRecordUpdateFromEntity LockAndCleanupProcedures LabelConfigurationProcedures InsertJobRecord
 UpdateJobRecord InsideLayerTemplateAndVersionProcedures DbSetsInterferenceCheckLayers InsertJobRecordFromEntity
 UpdateJobRecordFromEntity UpdateJobDefaultsFromEntity SystemDefaultsInsertFromEntity SystemDefaultsUpdateAndLayersFromEntities
 WizFormatAndUpdateSystemDefaultsFromEntities MaterialAndScrapFromEntities MaterialTypeProcedures'''.split()
files=[SRC+'CurrentDatabase.'+p+'.vb' for p in PIECES]+[SRC+'CurrentDatabase.vb',SRC+'CurrentDatabaseConfiguration.vb',SRC+'CurrentDatabase.MaterialsUpdate.vb']
funcs=collections.OrderedDict()
VBT={'String':'String','Boolean':'Boolean','Integer':'Int32','Long':'Int64','Short':'Int16','Double':'Double','Single':'Single','Decimal':'Decimal','Date':'DateTime','DateTime':'DateTime','Byte()':'Byte[]','Byte':'Byte','Guid':'Guid','Int32':'Int32','Int64':'Int64'}
def vbtype(s):
    s=s.strip()
    m=re.match(r'(System\.)?Nullable\(Of ([A-Za-z.()]+)\)$',s) or re.match(r'([A-Za-z.]+)\?$',s)
    if m: s=m.groups()[-1]
    s=s.replace('System.','')
    return VBT.get(s)
for f in files:
    src=open(f,encoding='utf-8',errors='replace').read()
    for m in re.finditer(r'Function\s+(\w+)\s*\((.*?)\)\s*As\s+([^\r\n]+?)\s*\r?\n(.*?)End Function',src,re.S):
        name,args,ret,body=m.groups()
        em=re.search(r'ExecuteFunction(?:\(Of\s+([^)]*\)?)\))?\(\s*"(\w+)"',body)
        if not em: continue
        T,fn=em.group(1),em.group(2)
        argtypes={}
        for a in re.split(r',(?![^(]*\))',args):
            am=re.match(r'\s*(?:ByVal\s+|ByRef\s+|Optional\s+)*(\w+)\s+As\s+([\w.()? ]+?)\s*(=.*)?$',a)
            if am: argtypes[am.group(1).lower()]=am.group(2).strip()
        params=[]
        for pm in re.finditer(r'New ObjectParameter\("(\w+)",\s*([^)]*\)?)\)',body):
            pn,val=pm.group(1),pm.group(2).strip()
            ty=None
            gm=re.match(r'GetType\((.+)\)$',val)
            if gm: ty=vbtype(gm.group(1))
            else:
                v=val.replace('.Value','')
                if '.' in v:
                    obj,prop=v.split('.',1)
                    et=argtypes.get(obj.lower())
                    for n,t_,nul in props.get(et,[]):
                        if n.lower()==prop.lower(): ty=t_
                elif v.lower() in argtypes: ty=vbtype(argtypes[v.lower()])
            params.append((pn,ty))
        d=funcs.setdefault(fn,{'T':None,'params':collections.OrderedDict(),'files':set()})
        if T: d['T']=T.strip()
        d['files'].add(f.split('/')[-1])
        for pn,ty in params:
            if pn not in d['params'] or d['params'][pn] is None: d['params'][pn]=ty
F={k:{'T':v['T'],'params':list(v['params'].items())} for k,v in funcs.items()}
sets=[]
for f in sorted(glob.glob(SRC+'CurrentDatabase*.vb')):
    for m in re.finditer(r'Property (\w+)\(\) As DbSet\(Of (\w+)\)',open(f,encoding='utf-8',errors='replace').read()): sets.append([m.group(1),m.group(2)])

KEY={'AuditTrail':'AuditTrailID','BatchedJob':'BatchGUID','BatchList':'BatchID','DefaultDynVar':'ID','DynVar':'DynGUID',
 'ExcLayer':'ExcLayerGUID','FolderStructure':'FolderGUID','IncLayer':'IncLayerGUID','JobDefault':'JobID','JobRecord':'JobGUID',
 'LabelCaption':'id','Label':'LabelGUID','LimitCheckerResult':'LimitGUID','LogEntry':'LogGUID','MatCrossRef':'CrossRefID',
 'Material':'MaterialID','MergedJob':'MergeGUID','MergeList':'ListID','OutsideLayer':'OutsideLayerGUID','PartRecord':'PartGUID',
 'ReservedWord':'ID','Scrap':'ScrapID','SystemDefault':'SysPrefID','SysVarChangedEntry':'id','TagVar':'TaggedVarGUID',
 'TagVarsTemp':'TaggedVarGUID','UserButton':'ButtonsID','WizFormat':'FormatID','LabelConfiguration':'PrimGUID',
 'XREF_JobRecord_LabelConfiguration':'PrimGUID','VersionRegistration':'id','MultiPostTemplate':'PrimGUID',
 'InsideLayer':'InsideLayerGUID','MaterialType':'MaterialTypeGUID','InterferenceCheckLayers':'LayerGUID'}
ENT={t:s for s,t in sets}
EDM={'String':'String','Boolean':'Boolean','Int16':'Int16','Int32':'Int32','Int64':'Int64','Double':'Double','Single':'Single',
     'Decimal':'Decimal','DateTime':'DateTime','Byte[]':'Binary','Byte':'Byte','TimeSpan':'Time'}
STORE={'String':'longtext','Boolean':'bit','Int16':'smallint','Int32':'int','Int64':'bigint','Double':'double','Single':'float',
       'Decimal':'decimal','DateTime':'datetime','Byte[]':'longblob','Byte':'tinyint','TimeSpan':'time'}
SQLT={'String':'LONGTEXT','Boolean':'TINYINT(1)','Int16':'SMALLINT','Int32':'INT','Int64':'BIGINT','Double':'DOUBLE','Single':'FLOAT',
      'Decimal':'DECIMAL(18,4)','DateTime':'DATETIME(3)','Byte[]':'LONGBLOB','Byte':'TINYINT UNSIGNED','TimeSpan':'TIME'}
DEFAULT={'Boolean':'0','Int16':'0','Int32':'0','Int64':'0','Double':'0','Single':'0','Decimal':'0','DateTime':"'1900-01-01'",'Byte':'0','TimeSpan':"'00:00:00'"}
def scalarT(T):
    T=T.replace('Global.','').replace('System.','')
    m=re.match(r'Nullable\(Of (\w+)\)',T)
    if m: T=m.group(1)
    return {'Long':'Int64','Integer':'Int32','Boolean':'Boolean','String':'String','Double':'Double','Decimal':'Decimal','Date':'DateTime','DateTime':'DateTime','Short':'Int16'}.get(T)
def cols(t): return props[t]
def identity(t):
    k=KEY[t]; return [ty for n,ty,nul in cols(t) if n==k][0] in ('Int64','Int32')
def propxml(n,ty,nul,key,ident,store=False):
    a=f'<Property Name="{n}" Type="{(STORE if store else EDM)[ty]}"'
    if key or not nul: a+=' Nullable="false"'
    if ty=='Decimal': a+=' Precision="18" Scale="4"'
    if ident: a+=' StoreGeneratedPattern="Identity"' if store else ' annotation:StoreGeneratedPattern="Identity"'
    return a+' />'
# function import return kinds
complexes=collections.OrderedDict()
imports=[]
for fn,f in F.items():
    T=f['T']; ret=None; es=None
    if T:
        if T in ENT: ret=f'Collection(Self.{T})'; es=ENT[T]
        elif scalarT(T): ret=f'Collection({EDM[scalarT(T)]})'
        elif props.get(T): ret=f'Collection(Self.{T})'; complexes[T]=1
        else: print('no return type for',fn,T)
    # MariaDB and MySqlConnector take parameter names without regard to case: of two names that
    # differ only in case (NcCodeLabelEnabled / NCCodeLabelEnabled) the model keeps the first.
    ps=[]; seen=set()
    for p,ty in f['params']:
        if p.lower() in seen: continue
        seen.add(p.lower()); ps.append((p,ty))
    imports.append((fn,ret,es,ps))
csdl=['<?xml version="1.0" encoding="utf-8"?>','<!-- The conceptual model of CurrentDatabase: the 35 sets and every function import the wrappers call. -->',
 '<Schema Namespace="telnoRiaModel" Alias="Self" xmlns="http://schemas.microsoft.com/ado/2009/11/edm" xmlns:annotation="http://schemas.microsoft.com/ado/2009/02/edm/annotation">',
 '  <EntityContainer Name="CurrentDatabase" annotation:LazyLoadingEnabled="false">']
for s,t in sets: csdl.append(f'    <EntitySet Name="{s}" EntityType="Self.{t}" />')
for fn,ret,es,ps in imports:
    a=f'    <FunctionImport Name="{fn}"'+(f' EntitySet="{es}"' if es else '')+(f' ReturnType="{ret}"' if ret else '')
    if not ps: csdl.append(a+' />'); continue
    csdl.append(a+'>')
    for p,ty in ps: csdl.append(f'      <Parameter Name="{p}" Mode="In" Type="{EDM[ty]}" />')
    csdl.append('    </FunctionImport>')
csdl.append('  </EntityContainer>')
for s,t in sets:
    k=KEY[t]; csdl.append(f'  <EntityType Name="{t}">'); csdl.append(f'    <Key><PropertyRef Name="{k}" /></Key>')
    for n,ty,nul in cols(t): csdl.append('    '+propxml(n,ty,nul,n==k,n==k and identity(t)))
    csdl.append('  </EntityType>')
for t in complexes:
    csdl.append(f'  <ComplexType Name="{t}">')
    for n,ty,nul in cols(t): csdl.append('    '+propxml(n,ty,nul,False,False))
    csdl.append('  </ComplexType>')
csdl.append('</Schema>')
ssdl=['<?xml version="1.0" encoding="utf-8"?>','<!-- The store model of CurrentDatabase on MariaDB (db/schema.sql): tables and procedures. -->',
 '<Schema Namespace="telnoRiaModel.Store" Alias="Self" Provider="System.Data.SqlClient" ProviderManifestToken="MariaDB" xmlns="http://schemas.microsoft.com/ado/2009/11/edm/ssdl" xmlns:store="http://schemas.microsoft.com/ado/2007/12/edm/EntityStoreSchemaGenerator">',
 '  <EntityContainer Name="telnoRiaModelStoreContainer">']
for s,t in sets: ssdl.append(f'    <EntitySet Name="{t}" EntityType="Self.{t}" store:Type="Tables" Table="{t}" />')
ssdl.append('  </EntityContainer>')
for s,t in sets:
    k=KEY[t]; ssdl.append(f'  <EntityType Name="{t}">'); ssdl.append(f'    <Key><PropertyRef Name="{k}" /></Key>')
    for n,ty,nul in cols(t): ssdl.append('    '+propxml(n,ty,nul,n==k,n==k and identity(t),True))
    ssdl.append('  </EntityType>')
for fn,ret,es,ps in imports:
    a=f'  <Function Name="{fn}" Aggregate="false" BuiltIn="false" NiladicFunction="false" IsComposable="false" ParameterTypeSemantics="AllowImplicitConversion"'
    if not ps: ssdl.append(a+' />'); continue
    ssdl.append(a+'>')
    for p,ty in ps: ssdl.append(f'    <Parameter Name="{p}" Type="{STORE[ty]}" Mode="In"'+(' Precision="18" Scale="4"' if ty=='Decimal' else '')+' />')
    ssdl.append('  </Function>')
ssdl.append('</Schema>')
msl=['<?xml version="1.0" encoding="utf-8"?>','<!-- The mapping of CurrentDatabase: each set to its table, each function import to its procedure. -->',
 '<Mapping Space="C-S" xmlns="http://schemas.microsoft.com/ado/2009/11/mapping/cs">',
 '  <EntityContainerMapping StorageEntityContainer="telnoRiaModelStoreContainer" CdmEntityContainer="CurrentDatabase">']
for s,t in sets:
    msl.append(f'    <EntitySetMapping Name="{s}"><EntityTypeMapping TypeName="telnoRiaModel.{t}"><MappingFragment StoreEntitySet="{t}">')
    for n,ty,nul in cols(t): msl.append(f'      <ScalarProperty Name="{n}" ColumnName="{n}" />')
    msl.append('    </MappingFragment></EntityTypeMapping></EntitySetMapping>')
for fn,ret,es,ps in imports:
    msl.append(f'    <FunctionImportMapping FunctionImportName="{fn}" FunctionName="telnoRiaModel.Store.{fn}" />')
msl.append('  </EntityContainerMapping>'); msl.append('</Mapping>')
os.makedirs(OUT+'src/Data Model',exist_ok=True)
for ext,x in (('csdl',csdl),('ssdl',ssdl),('msl',msl)):
    open(OUT+f'src/Data Model/Model1.{ext}','w').write('\n'.join(x)+'\n')
print(len(imports),'imports',len(complexes),'complex types')
IMP={fn:(es,ps) for fn,ret,es,ps in imports}

def colset(t): return {n.lower():(n,ty,nul) for n,ty,nul in cols(t)}
def proj(T,table):
    if T==table: return '*'
    cs=colset(table); out=[]
    for n,ty,nul in cols(T):
        if n.lower() in cs: out.append(f'`{cs[n.lower()][0]}` AS `{n}`')
        else: out.append(('NULL' if nul else DEFAULT.get(ty,'NULL'))+f' AS `{n}`')
    return ', '.join(out)
def sel(table, where=(), order=None, extra=''):
    def f(fn):
        T=F[fn]['T']; T=T if T in props else table
        w=' AND '.join(c if '=' in c else f'`{c}` = p_{c}' for c in where)
        return f"SELECT {proj(T,table)} FROM `{table}`"+(f' WHERE {w}' if w else '')+(f' {extra}' if extra else '')+(f' ORDER BY {order}' if order else '')+';'
    return f
def pnames(fn):
    # SQL parameter names: p_<Name>; a name that differs from an earlier one only in case gets _<n>
    seen=collections.Counter(); out=[]
    for p,ty in IMP[fn][1]:
        seen[p.lower()]+=1
        out.append((p, 'p_'+p+('' if seen[p.lower()]==1 else '_'+str(seen[p.lower()])), ty))
    return out
def pval(fn, p):
    same=[q for n,q,ty in pnames(fn) if n.lower()==p.lower()]
    return same[0] if len(same)==1 else 'COALESCE('+', '.join(same)+')'
def ins(table, after=''):
    def f(fn):
        cs=colset(table); c=[];v=[]
        for p,ty in IMP[fn][1]:
            if p.lower() not in cs: continue
            n,cty,nul=cs[p.lower()]
            if n==KEY[table] and identity(table): continue
            if f'`{n}`' in c: continue
            c.append(f'`{n}`'); v.append(pval(fn,p) if nul else f"COALESCE({pval(fn,p)}, {DEFAULT.get(cty,'0')})")
        return f"INSERT INTO `{table}` ({', '.join(c)}) VALUES ({', '.join(v)});"+(' '+after if after else '')
    return f
def upd(table):
    def f(fn):
        cs=colset(table); k=KEY[table]; s=[]
        for p,ty in IMP[fn][1]:
            if p.lower() not in cs or cs[p.lower()][0]==k: continue
            n,cty,nul=cs[p.lower()]
            if any(x.startswith(f'`{n}` =') for x in s): continue
            s.append(f'`{n}` = '+(pval(fn,p) if nul else f"COALESCE({pval(fn,p)}, {DEFAULT.get(cty,'0')})"))
        return f"UPDATE `{table}` SET {', '.join(s)} WHERE `{k}` = p_{k};"
    return f
def raw(sql): return lambda fn: sql
P={
 # opening the database and the system tables
 'sp_SystemDefaults_SelectAll': sel('SystemDefault'),
 'spGetSystemDefaults': sel('SystemDefault'),
 'spGetLabelCaptions': sel('LabelCaption'),
 'spGetJobDefaults': sel('JobDefault'),
 'spGetWizFormats': sel('WizFormat'),
 'spGetUserButtons': sel('UserButton'),
 'spGetDefaultDynVars': sel('DefaultDynVar'),
 'sp_MaterialType_GetAllRecords': sel('MaterialType'),
 'sp_VersionRegistration_GetRow': sel('VersionRegistration', extra='LIMIT 1'),
 'spUpdateJobRecordRootFolder': raw("UPDATE `JobRecord` SET `FolderGUID` = (SELECT `FolderGUID` FROM `FolderStructure` WHERE `SubordinateTo` IS NULL OR `SubordinateTo` = '' ORDER BY `Level` LIMIT 1) WHERE `FolderGUID` IS NULL OR `FolderGUID` = '';"),
 'spUpdateFolderStructureRootFolder': raw("UPDATE `FolderStructure` SET `Level` = 0 WHERE `SubordinateTo` IS NULL OR `SubordinateTo` = '';"),
 # clsSchemaModifications: f_spCreateTables creates each table of the schema that is missing; MariaDB can't create a
 # procedure from within a routine, so f_spCreateStoredProcedures only counts them (start-db.sh loads them)
 'f_spCreateTables': lambda fn: '\n  '.join(DDL),
 'f_spCreateStoredProcedures': raw("SELECT COUNT(*) FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = DATABASE();"),
 # materials
 'sp_Materials_SelectAll': sel('Material', order='`MatDesc`'),
 'sp_Materials_SelectAllOrderByMatCode': sel('Material', order='`MatCode`'),
 'sp_Materials_SelectAllOrderByMatID': sel('Material', order='`MaterialID`'),
 'sp_Materials_SelectAll_Short': sel('Material', order='`MatDesc`'),
 # the column order 006's material grid reads by position (MatCode third)
 'sp_Materials_SelectAllOrderByMatCode_Short': raw("SELECT `MaterialID` AS `MaterialID`, `MatDesc` AS `MatDesc`, `MatCode` AS `MatCode`, `Thickness` AS `Thickness` FROM `Material` ORDER BY `MatCode`;"),
 'sp_Materials_SelectAllOrderByMatID_Short': sel('Material', order='`MaterialID`'),
 'sp_Materials_SelectRowByMatCode': sel('Material', ['MatCode']),
 'sp_Materials_SelectRow': sel('Material', ['MaterialID']),
 'sp_Materials_SelectRowByMatID': sel('Material', ['MaterialID']),
 'sp_Materials_SelectFirstMaterial': sel('Material', order='`MaterialID`', extra=''),
 'sp_Materials_GetIDFromCode': raw("SELECT `MaterialID` FROM `Material` WHERE `MatCode` = p_MatCode;"),
 'sp_Materials_GetIDFromDesc': raw("SELECT `MaterialID` FROM `Material` WHERE `MatDesc` = p_MatDesc;"),
 'sp_Materials_DoesMatExistFromDesc': raw("SELECT `MaterialID` FROM `Material` WHERE `MatDesc` = p_MatDesc;"),
 'sp_Materials_Insert': ins('Material'),
 # scrap
 'sp_Scrap_Insert': ins('Scrap'),
 'sp_Scrap_Insert_Return_ScrapID': ins('Scrap', 'SELECT LAST_INSERT_ID();'),
 'sp_Scrap_SelectAllByMaterialID': sel('Scrap', ['MaterialID'], order='`ScrapID`'),
 'sp_Scrap_SelectAllByMaterialCode': sel('Scrap', ['MaterialCode'], order='`ScrapID`'),
 'sp_Scrap_ClearLocks': raw("UPDATE `Scrap` SET `RecordLocked` = 0, `LockedBy` = NULL WHERE `LockedBy` = p_LockedBy;"),
 # jobs and parts
 'spInsertJobRecord': ins('JobRecord'),
 'spUpdateJobRecord': upd('JobRecord'),
 'spGetJobRecords': sel('JobRecord', order='`JobName`'),
 'sp_JobRecord_SelectRow': sel('JobRecord', ['JobGUID']),
 'sp_JobRecord_SelectRow_and_Lock': raw("UPDATE `JobRecord` SET `RecordLocked` = 1, `LockedBy` = p_LockedBy, `LockedAtTimeStamp` = NOW() WHERE `JobGUID` = p_JobGUID AND (`RecordLocked` = 0 OR `LockedBy` IS NULL OR `LockedBy` = p_LockedBy); SELECT * FROM `JobRecord` WHERE `JobGUID` = p_JobGUID AND `RecordLocked` = 1 AND `LockedBy` = p_LockedBy;"),
 'sp_JobRecord_ClearLocks': raw("UPDATE `JobRecord` SET `RecordLocked` = 0, `LockedBy` = NULL WHERE `LockedBy` = p_LockedBy;"),
 'sp_JobRecord_Clear_Specific_Lock': raw("UPDATE `JobRecord` SET `RecordLocked` = 0, `LockedBy` = NULL WHERE `JobGUID` = p_JobGUID;"),
 'sp_JobRecord_Get_All_Locked_Rows_Not_Yours': raw("SELECT `JobGUID` FROM `JobRecord` WHERE `RecordLocked` = 1 AND `LockedBy` <> p_LockedBy;"),
 'sp_PartRecord_Insert': ins('PartRecord'),
 'sp_PartRecord_SelectAll_By_Job': sel('PartRecord', ['JobGUID'], order='`PartNum`'),
 'sp_DynVars_Get_By_Job': sel('DynVar', ['JobGUID'], order='`SortID`'),
 'sp_DynVars_GetByJobAndName': sel('DynVar', ['JobGUID', 'DynVarName']),
 'spInsertDynVars': ins('DynVar'),
 # layers and tagged variables
 'spInsertOutsideLayers': ins('OutsideLayer'),
 'spInsertInsideLayers': ins('InsideLayer'),
 'spInsertExcLayer': ins('ExcLayer'),
 'sp_OutsideLayers_SelectAll': sel('OutsideLayer', order='`Priority`'),
 'spGetInsideLayers': sel('InsideLayer', order='`Priority`'),
 'spGetExcLayers': sel('ExcLayer', order='`LayerName`'),
 'spInsertTagVars': ins('TagVar'),
 'sp_TagVars_GetByPartGUID': sel('TagVar', ['`PartGUId` = p_PartGUID'], order='`SortID`'),
 'sp_TagVars_GetByPartGUIDAndVarName': sel('TagVar', ['`PartGUId` = p_PartGUID', 'VarName'], order='`SortID`'),
 # labels
 'spInsertLabelConfiguration': ins('LabelConfiguration'),
 'spGetLabelConfigurations': sel('LabelConfiguration', order='`Name`'),
 'sp_SelectConfigByName': sel('LabelConfiguration', ['Name']),
 'spInsertXREF_JobRecord_LabelConfiguration': ins('XREF_JobRecord_LabelConfiguration'),
 'sp_XREF_SelectAssocByJobGUID': sel('XREF_JobRecord_LabelConfiguration', ['JobGUID']),
 'sp_XREF_SelectConfigsByJobGUID': raw("SELECT c.* FROM `LabelConfiguration` c JOIN `XREF_JobRecord_LabelConfiguration` x ON x.`ConfigGUID` = c.`PrimGUID` WHERE x.`JobGUID` = p_JobGUID ORDER BY c.`Name`;"),
 'sp_XREF_SelectAssocByConfigGUID': sel('XREF_JobRecord_LabelConfiguration', ['ConfigGUID']),
 'spUpdateLabelConfiguration': upd('LabelConfiguration'),
 'spDeleteLabelConfiguration': raw("DELETE FROM `LabelConfiguration` WHERE `PrimGUID` = p_primGUID;"),
 'sp_LabelConfiguration_GetConfigByConfigGUID': sel('LabelConfiguration', ['PrimGUID']),
 'spDeleteXREF_JobRecord_LabelConfiguration': raw("DELETE FROM `XREF_JobRecord_LabelConfiguration` WHERE `PrimGUID` = p_primGUID;"),
 'spUpdateXREF_JobRecord_LabelConfiguration': upd('XREF_JobRecord_LabelConfiguration'),
 'sp_XREF_DeleteAllAssocByConfigGUID': raw("DELETE FROM `XREF_JobRecord_LabelConfiguration` WHERE `ConfigGUID` = p_ConfigGUID;"),
 'spGetMultiPostTemplate': sel('MultiPostTemplate', order='`Name`'),
 'sp_MultiPostTemplate_SelectAll_By_Job': sel('MultiPostTemplate', ['JobGUID'], order='`Name`'),
 'spInsertMultiPostTemplate': ins('MultiPostTemplate'),
 'spUpdateMultiPostTemplate': upd('MultiPostTemplate'),
 'spDeleteMultiPostTemplate': raw("DELETE FROM `MultiPostTemplate` WHERE `PrimGUID` = p_PrimGUID;"),
 # materials (the rest): a material counts as used when a part names its code or id; "alternate" stock is stock type 1
 'sp_Materials_Update': lambda fn: upd('Material')(fn)+" SELECT `MaterialID` FROM `Material` WHERE `MaterialID` = p_MaterialID;",
 'sp_Materials_UpdateGUID': raw("UPDATE `Material` SET `MaterialGUID` = p_MaterialGUID WHERE `MaterialID` = p_MaterialID;"),
 'sp_Materials_DeleteRow': raw("DELETE FROM `Material` WHERE `MaterialID` = p_MaterialID;"),
 'sp_Materials_DoesMatExistFromCode': raw("SELECT `MaterialID` FROM `Material` WHERE `MatCode` = p_MatCode;"),
 'sp_Materials_GetCodeFromDesc': raw("SELECT `MatCode` FROM `Material` WHERE `MatDesc` = p_MatDesc;"),
 'sp_Materials_GetCodeFromMatID': raw("SELECT `MatCode` FROM `Material` WHERE `MaterialID` = p_MatID;"),
 'sp_Materials_GetDescFromCode': raw("SELECT `MatDesc` FROM `Material` WHERE `MatCode` = p_MatCode;"),
 'sp_Materials_GetDataFromGUID': sel('Material', ['MaterialGUID']),
 'sp_Materials_SelectRowByMatDesc': sel('Material', ['MatDesc']),
 'sp_Materials_SelectRowByMatCode_Short': sel('Material', ['MatCode']),
 'sp_Materials_SelectRowByMatDesc_Short': sel('Material', ['MatDesc']),
 'sp_Materials_SelectAllNoGUID': sel('Material', ["(`MaterialGUID` IS NULL OR `MaterialGUID` = '')"], order='`MaterialID`'),
 'sp_Materials_SelectAllUnUsed': raw("SELECT m.* FROM `Material` m WHERE NOT EXISTS (SELECT 1 FROM `PartRecord` p WHERE p.`PartMaterial` = m.`MatCode` OR p.`MaterialID` = m.`MaterialID`) ORDER BY m.`MatCode`;"),
 'sp_Materials_SelectAllWithScrap': raw("SELECT m.* FROM `Material` m WHERE EXISTS (SELECT 1 FROM `Scrap` s WHERE s.`MaterialID` = m.`MaterialID`) ORDER BY m.`MatCode`;"),
 'sp_Materials_SelectAllWithAlternate': raw("SELECT m.* FROM `Material` m WHERE EXISTS (SELECT 1 FROM `Scrap` s WHERE s.`MaterialID` = m.`MaterialID` AND s.`StockType` = '1') ORDER BY m.`MatCode`;"),
 'sp_Materials_Ardis_Export': raw("SELECT `MatCode` AS `SheetMat`, `MatCode` AS `SheetRef`, `Thickness` AS `SheetThick`, `MinDropOff` AS `SheetrestmL`, `YDim` AS `SheetW`, `XDim` AS `SheetL`, CAST(`MaterialID` AS CHAR) AS `SheetRef1`, `MatDesc` AS `SheetRemark`, `LEdgeAllowance` AS `SheetTrimMinLeft`, `REdgeAllowance` AS `SheetTrimMinRight`, `TEdgeAllowance` AS `SheetTrimMinUpper`, `BEdgeAllowance` AS `SheettrimMinBottom`, `Cost` AS `SheetPrice`, `Qty` AS `SheetQty`, `Priority` AS `SheetPri`, `MinDropOffY` AS `SheetrestmW` FROM `Material` ORDER BY `MatCode`;"),
 'sp_MaterialType_Insert': ins('MaterialType'),
 'sp_MaterialType_DeleteRow': raw("DELETE FROM `MaterialType` WHERE `MaterialTypeGUID` = p_MaterialTypeGUID;"),
 # scrap (the rest): stock type 0 scrap, 1 alternate size, 3 awaiting approval; a piece on hold or locked is not offered to a job run
 'sp_Scrap_SelectAll': sel('Scrap', order='`ScrapID`'),
 'sp_Scrap_SelectRow': sel('Scrap', ['ScrapID']),
 'sp_Scrap_Update': upd('Scrap'),
 'sp_Scrap_DeleteRow': raw("DELETE FROM `Scrap` WHERE `ScrapID` = p_ScrapID;"),
 'sp_Scrap_DeleteRowByMatCode': raw("DELETE FROM `Scrap` WHERE `MaterialCode` = p_MaterialCode AND `StockType` = p_StockType;"),
 'sp_Scrap_DeleteRowByMatID': raw("DELETE FROM `Scrap` WHERE `MaterialID` = p_MaterialID AND `StockType` = p_StockType;"),
 'sp_Scrap_SelectAllByMaterialCodeAlternate': sel('Scrap', ['MaterialCode', "`StockType` = '1'"], order='`ScrapID`'),
 'sp_Scrap_SelectAllByMaterialIDAlternate': sel('Scrap', ['MaterialID', "`StockType` = '1'"], order='`ScrapID`'),
 'sp_Scrap_SelectAllByMaterialID_ForJobRun': sel('Scrap', ['MaterialID', '`RecordLocked` = 0', "COALESCE(`StockType`, '0') != '3'"], order='`Priority`, `ScrapID`'),
 'sp_Scrap_SelectAllByMaterialIDCount': raw("SELECT COUNT(*) FROM `Scrap` WHERE `MaterialID` = p_MaterialID AND `StockType` = p_StockType;"),
 'sp_Scrap_SelectAllCustomIDByXandYDimandMatCode': raw("SELECT `CustomID` FROM `Scrap` WHERE `MaterialCode` = p_MaterialCode AND CAST(`XDim` AS DECIMAL(18,4)) = p_XDim AND CAST(`YDim` AS DECIMAL(18,4)) = p_YDim AND `StockType` = p_StockType ORDER BY `ScrapID`;"),
 'sp_Scrap_SelectScrapByIDWithWinstoreData': raw("SELECT m.`Attribute4` AS `Attribute4`, s.`Bin` AS `Bin`, s.`ScrapID` AS `ScrapID`, m.`Thickness` AS `Thickness`, s.`XDim` AS `XDim`, s.`YDim` AS `YDim`, m.`MatCode` AS `MatCode`, m.`MatDesc` AS `MatDesc` FROM `Scrap` s JOIN `Material` m ON m.`MaterialID` = s.`MaterialID` WHERE s.`ScrapID` = p_ScrapID;"),
 'sp_Scrap_Set_On_Hold': raw("UPDATE `Scrap` SET `RecordLocked` = 1, `LockedAtTimeStamp` = NOW() WHERE `ScrapID` = p_ScrapID;"),
 'sp_Scrap_Make_Available': raw("UPDATE `Scrap` SET `RecordLocked` = 0, `LockedBy` = NULL, `LockedAtTimeStamp` = NULL WHERE `ScrapID` = p_ScrapID;"),
 'sp_Scrap_LockByMaterialID': raw("UPDATE `Scrap` SET `RecordLocked` = 1, `LockedBy` = p_LockedBy, `LockedAtTimeStamp` = NOW() WHERE `MaterialID` = p_MaterialID;"),
 'sp_Scrap_UpdateToNewMat': raw("UPDATE `Scrap` SET `MaterialID` = p_MaterialID, `MaterialCode` = p_MaterialCode WHERE `MaterialID` = p_OldMaterialID;"),
 # jobs and parts (the rest)
 'spDeleteJobRecord': raw("DELETE FROM `JobRecord` WHERE `JobGUID` = p_JobGUID;"),
 'sp_JobRecord_SelectRow_By_Name': sel('JobRecord', ['JobName']),
 'sp_JobRecord_GetJobName': raw("SELECT `JobName` FROM `JobRecord` WHERE `JobGUID` = p_JobGUID;"),
 'sp_JobRecords_ReturnNCCodeExtension': raw("SELECT `NCCodeExtension` FROM `JobRecord` WHERE `JobGUID` = p_JobGUID;"),
 'sp_JobRecord_SelectRowsByFolderGUID': sel('JobRecord', ['FolderGUID'], order='`JobName`'),
 'sp_JobRecord_SelectRowsByFolderGUIDAndJobName': raw("SELECT `JobGUID` FROM `JobRecord` WHERE `FolderGUID` = p_FolderGUID AND `JobName` = p_JobName;"),
 'sp_JobRecord_SelectRowsByFolderGUIDAndJobNameAndJobGUID': sel('JobRecord', ['FolderGUID', 'JobName', 'JobGUID']),
 'sp_JobRecord_DoesJobHaveAssembly': sel('PartRecord', ['JobGUID', '`IsAssembly` = 1'], order='`PartNum`'),
 'spGetPartRecords': sel('PartRecord', order='`JobGUID`, `PartNum`'),
 'sp_PartRecord_SelectRow': sel('PartRecord', ['PartGUID']),
 'sp_PartRecord_Update': upd('PartRecord'),
 'sp_PartRecord_DeleteRow': raw("DELETE FROM `PartRecord` WHERE `PartGUID` = p_PartGUID;"),
 'sp_PartRecord_DeleteAllByJob': raw("DELETE FROM `PartRecord` WHERE `JobGUID` = p_JobGUID;"),
 'sp_PartRecord_SelectAllPartsByMaterialID': sel('PartRecord', ['PartMaterial'], order='`JobGUID`, `PartNum`'),
 'sp_PartRecord_SelectAll_By_Assembly': sel('PartRecord', ['`AssemblyGUID` = p_JobGUID'], order='`PartNum`'),
 # the grouping key names the column to sort by (JobDataBuilder's sort field); only a column of PartRecord is taken, the job stays a placeholder
 'sp_PartRecord_SelectAll_By_Job_ByGroupingKey': raw("SET @p_order = IF(EXISTS (SELECT 1 FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = 'PartRecord' AND COLUMN_NAME = p_GroupingKey), CONCAT('`', p_GroupingKey, '`, '), ''); SET @p_sql = CONCAT('SELECT * FROM `PartRecord` WHERE `JobGUID` = ? ORDER BY ', @p_order, '`PartNum`'); SET @p_job = p_JobGUID; PREPARE p_stmt FROM @p_sql; EXECUTE p_stmt USING @p_job; DEALLOCATE PREPARE p_stmt;"),
 # dynamic and tagged variables
 'spUpdateDynVars': upd('DynVar'),
 'sp_DynVars_DeleteAllByJob': raw("DELETE FROM `DynVar` WHERE `JobGUID` = p_JobGUID;"),
 'spDeleteDefaultDynVars': raw("DELETE FROM `DefaultDynVar` WHERE `ID` = p_ID;"),
 'sp_Insert_DynVars_NewJob': raw("INSERT INTO `DynVar` (`DynGUID`, `JobGUID`, `DynVarName`, `VarValue`, `SortID`) SELECT CONCAT('{', UUID(), '}'), p_JobGUID, `DynVarName`, `VarValue`, `ID` FROM `DefaultDynVar` WHERE `JobGUID` = p_JobGUID;"),
 'spUpdateTagVars': upd('TagVar'),
 'sp_TagVars_DeleteByPartGUID': raw("DELETE FROM `TagVar` WHERE `PartGUId` = p_PartGUID;"),
 'sp_TagVars_Delete_All_With_No_Value': raw("DELETE FROM `TagVar` WHERE `VarValue` IS NULL OR `VarValue` = '';"),
 'spBulkInsertTaggedVars': raw("INSERT INTO `TagVar` (`TaggedVarGUID`, `PartGUId`, `VarName`, `VarValue`, `VarFormula`) SELECT `TaggedVarGUID`, `PartGUId`, `VarName`, `VarValue`, `VarFormula` FROM `TagVarsTemp`; DELETE FROM `TagVarsTemp`;"),
 # layers and formats (the rest)
 'spDeleteOutsideLayers': raw("DELETE FROM `OutsideLayer` WHERE `OutsideLayerGUID` = p_OutsideLayerGUID;"),
 'sp_OutsideLayers_DeleteAll': raw("DELETE FROM `OutsideLayer`;"),
 'sp_InsideLayers_DeleteAll': raw("DELETE FROM `InsideLayer`;"),
 'sp_ExcLayer_DeleteAll': raw("DELETE FROM `ExcLayer`;"),
 'spUpdateExcLayer': upd('ExcLayer'),
 'spInsertIncLayer': ins('IncLayer'),
 'spUpdateIncLayer': upd('IncLayer'),
 'spInsertWizFormat': ins('WizFormat'),
 'spUpdateWizFormat': upd('WizFormat'),
 # folders
 'spInsertFolderStructure': ins('FolderStructure'),
 'spUpdateFolderStructure': upd('FolderStructure'),
 'sp_FolderStructure_GetRow': sel('FolderStructure', ['FolderGUID']),
 'sp_FolderStructures_GetAllSubordinate': sel('FolderStructure', ['SubordinateTo'], order='`FolderName`'),
 'sp_FolderStructures_GetAllGUIDOnly': raw("SELECT `FolderGUID` FROM `FolderStructure` ORDER BY `Level`, `FolderName`;"),
 'sp_Get_Folder_Navigation': sel('FolderStructure', order='`Level`, `FolderName`'),
 'sp_FolderStructure_DeleteExistingBatchJobsFolder': raw("DELETE FROM `FolderStructure` WHERE `FolderName` = 'Batch Jobs';"),
 # null stock types and custom ids as JobDataBuilder stores them back ("0", "")
 'sp_UpdateNullValueColumns': raw("UPDATE `Scrap` SET `StockType` = '0' WHERE `StockType` IS NULL; UPDATE `Scrap` SET `CustomID` = '' WHERE `CustomID` IS NULL;"),
 # batches
 'spInsertBatchedJobs': ins('BatchedJob'),
 'spUpdateBatchedJobs': upd('BatchedJob'),
 'spDeleteBatchedJobs': raw("DELETE FROM `BatchedJob` WHERE `BatchGUID` = p_BatchGUID;"),
 'spGetBatchedJobs': sel('BatchedJob', order='`BatchName`'),
 'sp_BatchedJobs_By_BatchName': sel('BatchedJob', ['BatchName']),
 'spInsertBatchList': ins('BatchList'),
 'spUpdateBatchList': upd('BatchList'),
 'spDeleteBatchList': raw("DELETE FROM `BatchList` WHERE `BatchID` = p_BatchID;"),
 'spDeleteBatchListJobsByBatchGUID': raw("DELETE FROM `BatchList` WHERE `BatchGUID` = p_BatchGUID;"),
 'spGetBatchLists': sel('BatchList', order='`BatchID`'),
 'sp_BatchLists_GetListByBatchJobGUID': sel('BatchList', ['BatchGUID'], order='`BatchID`'),
 # logs, limit checks, merges, reserved words
 'sp_LogEntry_Insert': ins('LogEntry'),
 'sp_LogEntry_Update': upd('LogEntry'),
 'sp_LogEntry_DeleteRow': raw("DELETE FROM `LogEntry` WHERE `LogGUID` = p_LogGUID;"),
 'sp_LogEntries_SelectByJob': sel('LogEntry', ['JobGUID'], order='`LogDate`'),
 'sp_LimitCheckerResults_DeleteAll': raw("DELETE FROM `LimitCheckerResult`;"),
 'sp_MergedJobs_DeleteAll': raw("DELETE FROM `MergedJob`;"),
 'sp_ReservedWords_GetRow': raw("SELECT `Word` FROM `ReservedWord` WHERE `Word` = p_Word;"),
 # changed system variables: status 1 when marked, 2 when done
 'sp_SysVarChangedEntries_Insert': ins('SysVarChangedEntry'),
 'sp_SysVarChangedEntries_ClearTable': raw("DELETE FROM `SysVarChangedEntry`;"),
 'sp_SysVarChangedEntries_DeleteAll': raw("DELETE FROM `SysVarChangedEntry` WHERE `JobGUID` = p_JobGUID;"),
 'sp_SysVarChangedEntries_UpdateStatus': raw("UPDATE `SysVarChangedEntry` SET `Status` = 1 WHERE `JobGUID` = p_JobGUID AND `Status` = 0;"),
 'sp_SysVarChangedEntries_UpdateStatusFromOneToTwo': raw("UPDATE `SysVarChangedEntry` SET `Status` = 2 WHERE `JobGUID` = p_JobGUID AND `Status` = 1;"),
 'sp_SysVarChangedEntries_SelectAllStatusOne': sel('SysVarChangedEntry', ['JobGUID', '`Status` = 1'], order='`id`'),
 'sp_SysVarChangedEntries_SelectDoneRecord': sel('SysVarChangedEntry', ['JobGUID', '`Status` = 2'], order='`id`'),
}
out=['-- Schema of the telnoRia database (CurrentDatabase) on MariaDB: the tables of the model and the',
     '-- procedures the jobs call, in their plainest working form. Loaded by db/start-db.sh.',
     '-- Every value comes in as a procedure parameter (p_<Name>); procedures are called positionally',
     '-- in the order of the model (src/Data Model/Model1.ssdl).','']
DDL=[]
for s,t in sets:
    k=KEY[t]; lines=[]
    for n,ty,nul in cols(t):
        if n==k:
            lines.append(f'  `{n}` '+('BIGINT' if ty=='Int64' else 'INT' if ty=='Int32' else 'VARCHAR(64)')+' NOT NULL'+(' AUTO_INCREMENT' if identity(t) else ''))
        else:
            lines.append(f'  `{n}` {SQLT[ty]}'+(' NULL' if nul else f" NOT NULL DEFAULT {DEFAULT.get(ty,'0')}"))
    lines.append(f'  PRIMARY KEY (`{k}`)')
    DDL.append(f'CREATE TABLE IF NOT EXISTS `{t}` (\n'+',\n'.join(lines)+'\n) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;')
    out.append(DDL[-1])
out.append('')
out.append('-- The single rows a new installation has: system defaults, job defaults and label captions.')
for t in ('SystemDefault','JobDefault','LabelCaption'):
    out.append(f'INSERT INTO `{t}` (`{KEY[t]}`) SELECT 1 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM `{t}`);')
out.append('')
out.append('DELIMITER //')
for fn,body in P.items():
    es,ps=IMP[fn]
    sig=', '.join(f'IN {q} {SQLT[ty]}' for p,q,ty in pnames(fn))
    out.append(f'DROP PROCEDURE IF EXISTS `{fn}`//')
    out.append(f'CREATE PROCEDURE `{fn}`({sig})\nBEGIN\n  '+body(fn)+'\nEND//')
out.append('DELIMITER ;')
open(OUT+'db/schema.sql','w').write('\n'.join(out)+'\n')
print(len(P),'procedures')
