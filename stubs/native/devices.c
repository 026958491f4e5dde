/* Stand-ins for the device DLLs the code imports by Windows path: the SAT libraries (dllsat.dll, BemaSAT.dll,
 * SATDLL.dll, Elgin's dllsat.dll), the fiscal printers (BEMAFI32.DLL, CONVECF.DLL) and the scale (P05.dll).
 * No device is attached here: every call answers that no device responds, so the code reaches its own error
 * handling. Built into bin/ as libdevices.so; each importing program's .config maps the DLL names to it. */
#include <stdio.h>

static char reply[256];

/* A SAT reply "session|code|message||": no SAT answers. */
static const char *no_sat(int session) {
    snprintf(reply, sizeof reply, "%d|99999|Dispositivo SAT não encontrado||", session);
    return reply;
}

const char *ConsultarSAT(int s) { return no_sat(s); }
const char *AtivarSAT(int s, int sub, const char *cod, const char *cnpj, int uf) { return no_sat(s); }
const char *BloquearSAT(int s, const char *cod) { return no_sat(s); }
const char *DesbloquearSAT(int s, const char *cod) { return no_sat(s); }
const char *CodigoErro(void) { return "99999"; }
const char *ConsultarNumeroSessao(int s, const char *cod, const char *n) { return no_sat(s); }
const char *TesteFimAFim(int s, const char *cod, const char *dados) { return no_sat(s); }
/* A sale or a cancellation answers "session|EEEEE|CCCC|message|cod|messageSEFAZ". */
static const char *no_sat_sale(int session) {
    snprintf(reply, sizeof reply, "%d|99999|0000|Dispositivo SAT não encontrado||", session);
    return reply;
}

const char *EnviarDadosVenda(int s, const char *cod, const char *dados) { return no_sat_sale(s); }
const char *ConsultarStatusOperacional(int s, const char *cod) { return no_sat(s); }
const char *AssociarAssinatura(int s, const char *cod, const char *cnpj, const char *ass) { return no_sat(s); }
const char *CancelarUltimaVenda(int s, const char *cod, const char *chave, const char *dados) { return no_sat_sale(s); }
const char *ComunicarCertificadoICPBRASIL(int s, const char *cod, const char *cert) { return no_sat(s); }
const char *ConfigurarInterfaceDeRede(int s, const char *cod, const char *dados) { return no_sat(s); }
const char *ExtrairLogs(int s, const char *cod) { return no_sat(s); }
const char *AtualizarSoftwareSAT(int s, const char *cod) { return no_sat(s); }
const char *TrocarCodigoDeAtivacao(int s, const char *cod, int op, const char *novo, const char *conf) { return no_sat(s); }

/* Fiscal printers: 0 is "no communication with the printer"; the status words stay 0. */
int Bematech_FI_AbreCupomMFD(const char *a, const char *b, const char *c) { return 0; }
int Bematech_FI_VendeItem() { return 0; }
int Bematech_FI_IniciaFechamentoCupomMFD(const char *a, const char *b, const char *c, const char *d) { return 0; }
int Bematech_FI_TerminaFechamentoCupom(const char *m) { return 0; }
int Bematech_FI_RetornoImpressoraMFD(int *ack, int *st1, int *st2, int *st3) { *ack = *st1 = *st2 = *st3 = 0; return 0; }
int Bematech_FI_RetornoImpressora(int *ack, int *st1, int *st2) { *ack = *st1 = *st2 = 0; return 0; }
int Bematech_FI_EfetuaFormaPagamento(const char *f, const char *v) { return 0; }
int Bematech_FI_VerificaZPendente(char *arquivo) { return 0; }
int Bematech_FI_ReducaoZ(const char *d, const char *h) { return 0; }
int ECF_AbreCupomMFD(const char *a, const char *b, const char *c) { return 0; }
int ECF_VendeItem() { return 0; }
int ECF_IniciaFechamentoCupomMFD(const char *a, const char *b, const char *c, const char *d) { return 0; }
int ECF_TerminaFechamentoCupom(const char *m) { return 0; }
int ECF_RetornoImpressoraMFD(int *ack, int *st1, int *st2, int *st3) { *ack = *st1 = *st2 = *st3 = 0; return 0; }
int ECF_RetornoImpressora(int *ack, int *st1, int *st2) { *ack = *st1 = *st2 = 0; return 0; }
int ECF_EfetuaFormaPagamento(const char *f, const char *v) { return 0; }

/* The scale: its port does not open and no weight comes. */
int AbrePorta(int porta, int baud, int bits, int paridade) { return 0; }
int FechaPorta(void) { return 0; }
int PegaPeso(int opcao, unsigned char *dados, const char *local) { return 0; }
