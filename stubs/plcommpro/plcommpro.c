/* Stand-in for the access-panel SDK plcommpro.dll, which can't be had here: a plain panel.
 * A panel's state is a text file named after its address, <ip>-<port>.txt, in the current
 * folder; without it there is no panel and Connect returns 0. Each line is a parameter,
 * "Name=Value", or a record, "<table>\tName=Value\tName=Value...", for the tables user,
 * userauthorize, timezone, templatev10 and transaction. Every call reads that file and every
 * change writes it back. Replies follow what ZKInbio's Comunicacao parses: GetDeviceParam gives
 * "name=value" for each requested name, comma-separated; GetDeviceData a header line of field
 * names, then one comma-separated row per record, CRLF after each line. -3: the buffer is too
 * small; -2: no such connection. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define MAX_LINHAS 100000
#define MAX_CONEXOES 64

static char *conexoes[MAX_CONEXOES];

typedef struct { char *linhas[MAX_LINHAS]; int total; } Estado;

/* The state of the panel being called; each call reads it anew. */
static Estado e;

static const char *campos_tabela(const char *tabela) {
    if (!strcmp(tabela, "user")) return "CardNo,Pin,Password,Group,StartTime,EndTime";
    if (!strcmp(tabela, "templatev10")) return "Size,UID,Pin,FingerID,Valid,Template";
    if (!strcmp(tabela, "transaction")) return "Cardno,Pin,Verified,DoorID,EventType,InOutState,Time_second";
    if (!strcmp(tabela, "userauthorize")) return "Pin,AuthorizeTimezoneId,AuthorizeDoorId";
    return NULL;
}

/* The fields that name one record: a new row replaces the record with the same values in them. */
static const char *chave_tabela(const char *tabela) {
    if (!strcmp(tabela, "templatev10")) return "Pin,FingerID";
    if (!strcmp(tabela, "timezone")) return "TimezoneId";
    if (!strcmp(tabela, "transaction")) return "";
    return "Pin";
}

static void ler(const char *arquivo) {
    char buffer[16384];
    FILE *f = fopen(arquivo, "r");
    e.total = 0;
    if (!f) return;
    while (e.total < MAX_LINHAS && fgets(buffer, sizeof buffer, f)) {
        buffer[strcspn(buffer, "\r\n")] = 0;
        if (*buffer) e.linhas[e.total++] = strdup(buffer);
    }
    fclose(f);
}

static void gravar(const char *arquivo) {
    FILE *f = fopen(arquivo, "w");
    for (int i = 0; i < e.total; i++) { if (f && e.linhas[i]) fprintf(f, "%s\n", e.linhas[i]); free(e.linhas[i]); }
    if (f) fclose(f);
}

static void liberar(void) { for (int i = 0; i < e.total; i++) free(e.linhas[i]); }

/* The value of a field in "name=value" items separated by sep, copied into valor; 0 if absent. */
static int valor_item(const char *texto, char sep, const char *nome, char *valor, size_t tamanho) {
    size_t n = strlen(nome);
    for (const char *p = texto; p && *p; ) {
        if (!strncmp(p, nome, n) && p[n] == '=') {
            const char *fim = strchr(p + n + 1, sep);
            size_t k = fim ? (size_t)(fim - p - n - 1) : strlen(p + n + 1);
            if (k >= tamanho) k = tamanho - 1;
            memcpy(valor, p + n + 1, k); valor[k] = 0;
            return 1;
        }
        p = strchr(p, sep); if (p) p++;
    }
    return 0;
}

/* Whether a stored line is a record of the table. */
static const char *registro(const char *linha, const char *tabela) {
    size_t n = strlen(tabela);
    return (!strncmp(linha, tabela, n) && linha[n] == '\t') ? linha + n + 1 : NULL;
}

/* Whether the record meets each condition "name=value" (tab-separated) of the filter, a field
 * the record lacks being empty, as GetDeviceData gives it; with fields given, only those
 * conditions count. */
static int atende(const char *campos, const char *filtro, const char *so_campos) {
    char copia[16384], valor[16384], nome[256];
    strncpy(copia, filtro, sizeof copia - 1); copia[sizeof copia - 1] = 0;
    for (char *item = strtok(copia, "\t"); item; item = strtok(NULL, "\t")) {
        char *igual = strchr(item, '=');
        if (!igual) continue;
        snprintf(nome, sizeof nome, "%.*s", (int)(igual - item), item);
        if (so_campos) {
            char lista[256]; snprintf(lista, sizeof lista, ",%s,", so_campos);
            char procura[260]; snprintf(procura, sizeof procura, ",%s,", nome);
            if (!strstr(lista, procura)) continue;
        }
        if (!valor_item(campos, '\t', nome, valor, sizeof valor)) valor[0] = 0;
        if (strcmp(valor, igual + 1)) return 0;
    }
    return 1;
}

/* Whether the filter names any of the key fields. */
static int tem_chave(const char *filtro, const char *chave) {
    char lista[256], nome[64], valor[1024];
    strncpy(lista, chave, sizeof lista - 1); lista[sizeof lista - 1] = 0;
    for (char *c = strtok(lista, ","); c; c = strtok(NULL, ",")) {
        snprintf(nome, sizeof nome, "%s", c);
        if (valor_item(filtro, '\t', nome, valor, sizeof valor)) return 1;
    }
    return 0;
}

static const char *arquivo_de(void *handle) {
    long i = (long)handle;
    return (i > 0 && i <= MAX_CONEXOES) ? conexoes[i - 1] : NULL;
}

void *Connect(char *parametros) {
    char ip[128], porta[16], senha[64] = "", arquivo[200];
    if (!valor_item(parametros, ',', "ipaddress", ip, sizeof ip) || !valor_item(parametros, ',', "port", porta, sizeof porta)) return 0;
    valor_item(parametros, ',', "passwd", senha, sizeof senha);
    snprintf(arquivo, sizeof arquivo, "%s-%s.txt", ip, porta);
    FILE *f = fopen(arquivo, "r");
    if (!f) return 0;
    fclose(f);
    ler(arquivo);
    int recusa = 0;
    for (int i = 0; i < e.total; i++)
        if (!strncmp(e.linhas[i], "ComPwd=", 7) && strcmp(e.linhas[i] + 7, senha)) recusa = 1;
    liberar();
    if (recusa) return 0;
    for (long i = 0; i < MAX_CONEXOES; i++)
        if (!conexoes[i]) { conexoes[i] = strdup(arquivo); return (void *)(i + 1); }
    return 0;
}

void Disconnect(void *handle) {
    long i = (long)handle;
    if (i > 0 && i <= MAX_CONEXOES) { free(conexoes[i - 1]); conexoes[i - 1] = NULL; }
}

int SetDeviceParam(void *handle, char *itens) {
    const char *arquivo = arquivo_de(handle);
    if (!arquivo) return -2;
    ler(arquivo);
    char *copia = strdup(itens);
    for (char *item = strtok(copia, ","); item; item = strtok(NULL, ",")) {
        char *igual = strchr(item, '=');
        if (!igual) continue;
        size_t n = igual - item + 1;
        for (int i = 0; i < e.total; i++)
            if (e.linhas[i] && !strncmp(e.linhas[i], item, n)) { free(e.linhas[i]); e.linhas[i] = NULL; }
        if (e.total < MAX_LINHAS) e.linhas[e.total++] = strdup(item);
    }
    free(copia);
    gravar(arquivo);
    return 0;
}

int GetDeviceParam(void *handle, char *buffer, int tamanho, char *itens) {
    const char *arquivo = arquivo_de(handle);
    if (!arquivo) return -2;
    ler(arquivo);
    size_t usado = 0;
    char *copia = strdup(itens);
    buffer[0] = 0;
    for (char *nome = strtok(copia, ","); nome; nome = strtok(NULL, ",")) {
        const char *chave = nome[0] == '~' ? nome + 1 : nome;
        size_t n = strlen(chave);
        for (int i = 0; i < e.total; i++) {
            if (strncmp(e.linhas[i], chave, n) || e.linhas[i][n] != '=') continue;
            int escrito = snprintf(buffer + usado, tamanho - usado, "%s%s%s", usado ? "," : "", nome, e.linhas[i] + n);
            if (escrito < 0 || usado + escrito >= (size_t)tamanho) { free(copia); liberar(); return -3; }
            usado += escrito;
            break;
        }
    }
    free(copia);
    liberar();
    return 0;
}

int GetDeviceData(void *handle, char *buffer, int tamanho, char *tabela, char *nomes, char *filtro, char *opcoes) {
    const char *arquivo = arquivo_de(handle);
    char campos[1024], valor[16384];
    if (!arquivo) return -2;
    ler(arquivo);
    const char *conhecidos = campos_tabela(tabela);
    if (strcmp(nomes, "*")) snprintf(campos, sizeof campos, "%s", nomes);
    else if (conhecidos) snprintf(campos, sizeof campos, "%s", conhecidos);
    else campos[0] = 0;
    int usado = snprintf(buffer, tamanho, "%s\r\n", campos), total = 0;
    for (int i = 0; i < e.total && usado < tamanho; i++) {
        const char *dados = registro(e.linhas[i], tabela);
        if (!dados || !atende(dados, filtro, NULL)) continue;
        char lista[1024];
        strcpy(lista, campos);
        int primeiro = 1;
        for (char *nome = strtok(lista, ","); nome; nome = strtok(NULL, ",")) {
            if (!valor_item(dados, '\t', nome, valor, sizeof valor)) valor[0] = 0;
            usado += snprintf(buffer + usado, usado < tamanho ? tamanho - usado : 0, "%s%s", primeiro ? "" : ",", valor);
            primeiro = 0;
        }
        if (usado < tamanho) usado += snprintf(buffer + usado, tamanho - usado, "\r\n");
        total++;
    }
    liberar();
    (void)opcoes;
    return usado >= tamanho ? -3 : total;
}

int SetDeviceData(void *handle, char *tabela, char *dados, char *opcoes) {
    const char *arquivo = arquivo_de(handle);
    if (!arquivo) return -2;
    ler(arquivo);
    const char *chave = chave_tabela(tabela);
    char *copia = strdup(dados), *resto = copia, *linha;
    while ((linha = strsep(&resto, "\n"))) {
        linha[strcspn(linha, "\r")] = 0;
        while (*linha && linha[strlen(linha) - 1] == '\t') linha[strlen(linha) - 1] = 0;
        if (!*linha) continue;
        for (int i = 0; *chave && i < e.total; i++) {
            const char *atual = e.linhas[i] ? registro(e.linhas[i], tabela) : NULL;
            if (atual && atende(atual, linha, chave)) { free(e.linhas[i]); e.linhas[i] = NULL; }
        }
        if (e.total < MAX_LINHAS) {
            char *nova = malloc(strlen(tabela) + strlen(linha) + 2);
            sprintf(nova, "%s\t%s", tabela, linha);
            e.linhas[e.total++] = nova;
        }
    }
    free(copia);
    gravar(arquivo);
    (void)opcoes;
    return 0;
}

/* Deletes the records that meet any of the filter rows (CRLF-separated); the key fields decide
 * when the row names them. A row with no condition "name=value" matches nothing; an empty
 * filter deletes the whole table. */
int DeleteDeviceData(void *handle, char *tabela, char *dados, char *opcoes) {
    const char *arquivo = arquivo_de(handle);
    if (!arquivo) return -2;
    ler(arquivo);
    const char *chave = chave_tabela(tabela);
    int tudo = !*dados;
    for (int i = 0; i < e.total; i++) {
        const char *atual = registro(e.linhas[i], tabela);
        if (!atual) continue;
        int apagar = tudo;
        char *copia = strdup(dados), *resto = copia, *linha;
        while (!apagar && (linha = strsep(&resto, "\n"))) {
            linha[strcspn(linha, "\r")] = 0;
            if (strchr(linha, '=')) apagar = atende(atual, linha, *chave && tem_chave(linha, chave) ? chave : NULL);
        }
        free(copia);
        if (apagar) { free(e.linhas[i]); e.linhas[i] = NULL; }
    }
    gravar(arquivo);
    (void)opcoes;
    return 0;
}
