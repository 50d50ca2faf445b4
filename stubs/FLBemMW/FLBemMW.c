/* Stand-in for the masonry design kernel FLBemMW900.dll, which is the maker's native engine and
   not to be had here. It offers the two entry points Zennelia.MWLib calls (ordinals #1102 and #1202,
   mapped to these names by Zennelia.MWLib.dll.config) and fills the result structs from the input
   it is given with plain statics, not the norm's design checks:
   - load-case factors per super-position: the first eight super-positions are the persistent design
     situation (GammaFSup, accidental actions left out), the next eight the accidental one
     (permanent 1.0, accidental GammaFSup, others Psi1);
   - combined internal forces = sum of factor * load-case internal forces at each point;
   - utilisations: |N| / (f d0 l0), bending edge stress, shear, gaping (e = M/N against a third of
     the section), with f = Sigma0 (DIN 1053-1) or fk / 1.5;
   - reactions at the wall foot per load case and the utilisation of each concentrated load;
   - a basement wall: the earth pressure gammae * depth below the ground (no coefficient), the earth
     height he standing at the wall foot, adds its shear and moment on the wall of height h0 held at
     head and foot to the permanent load case.
   It answers 1 with a message (text, condition, section, values) where the wall or its material has
   no size or strength. */
#include <math.h>
#include <stdlib.h>
#include <string.h>
#include <uchar.h>
#include "MWStructs.h"

#define PERMANENT 1
#define ACCIDENTAL 8
#define SEISMIC 9
#define PER_SITUATION 8

static double strength(const MWWall *w)
{
    return w->Mat.Norm == 1 ? w->Mat.Sigma0 : w->Mat.fk / 1.5;
}

static double shear_strength(const MWWall *w)
{
    return w->Mat.Norm == 1 ? w->Mat.Sigma0HS : w->Mat.fvk0 / 1.5;
}

static double factor(const MWLoadCase *lc, int accidental_situation)
{
    int acc = lc->ActionType == ACCIDENTAL || lc->ActionType == SEISMIC;
    if (!accidental_situation)
        return acc ? 0.0 : lc->GammaFSup;
    if (lc->ActionType == PERMANENT)
        return 1.0;
    return acc ? lc->GammaFSup : lc->Psi1;
}

static double ratio(double value, double limit)
{
    return limit > 0.0 ? fabs(value) / limit : 0.0;
}

/* A string for the caller, who reads it as UTF-16 (LPWStr) and frees it. */
static void *text(const char16_t *s)
{
    size_t n = 0;
    while (s[n]) n++;
    return memcpy(malloc((n + 1) * sizeof *s), s, (n + 1) * sizeof *s);
}

static int check_input(const MWCtrl *c, const MWWall *w, MWResultMessage *m)
{
    double f = strength(w);
    if (c->nlc > 0 && c->nz > 0 && w->d0 > 0.0 && w->l0 > 0.0 && f > 0.0)
        return 0;
    m->MessageNumber = m->ConditionNumber = m->SectionNumber = 1;
    m->Message = text(u"Die Wand ist ohne Abmessungen, Lastfälle oder Festigkeit nicht zu bemessen.");
    m->Condition = text(u"Festigkeit des Mauerwerks > 0");
    m->DesignSection = text(u"Wandquerschnitt");
    m->CurrentValue = f;
    m->LimitValue = 0.0;
    return 1;
}

static void combine(const MWCtrl *c, const MWWall *w, const MWLoadCase *lcs,
                    const MWInternalForces *in, MWInternalForces *out, double *fac, MWResults *res)
{
    double f = strength(w), fv = shear_strength(w);
    int s, i, j, z;
    for (s = 0; s < 2; s++) {
        MWResults *r = &res[s];
        int used = 0;
        for (j = 0; j < c->nlc; j++)
            used |= factor(&lcs[j], s) != 0.0 && (s == 0 || lcs[j].ActionType == ACCIDENTAL || lcs[j].ActionType == SEISMIC);
        r->IsUsedSigma0 = r->IsUsedSigmaZ = r->IsUsedTauP = r->IsUsedTauS = used;
        r->IsUsedEspilon = r->IsUsedKlaffenP = r->IsUsedKlaffenS = r->IsUsedKlaffenBi = used;
        for (i = s * PER_SITUATION; i < (s + 1) * PER_SITUATION && i < c->nsp; i++) {
            for (j = 0; j < c->nlc; j++)
                fac[j * c->nsp + i] = factor(&lcs[j], s);
            for (z = 0; z < c->nz; z++) {
                MWInternalForces *o = &out[z * c->nsp + i];
                *o = in[z * c->nlc];
                o->NExd = o->NEyd = o->NEzd = o->VExd = o->VEyd = o->VEzd = o->MExd = o->MEyd = o->MEzd = 0.0;
                for (j = 0; j < c->nlc; j++) {
                    const MWInternalForces *p = &in[z * c->nlc + j];
                    double k = fac[j * c->nsp + i];
                    o->NExd += k * p->NExd; o->NEyd += k * p->NEyd; o->NEzd += k * p->NEzd;
                    o->VExd += k * p->VExd; o->VEyd += k * p->VEyd; o->VEzd += k * p->VEzd;
                    o->MExd += k * p->MExd; o->MEyd += k * p->MEyd; o->MEzd += k * p->MEzd;
                }
                r->etaSigma0 = fmax(r->etaSigma0, ratio(o->NEzd, f * w->d0 * w->l0));
                r->etaSigmaZ = fmax(r->etaSigmaZ, ratio(o->MEyd, f * w->l0 * w->d0 * w->d0 / 6.0));
                r->etaTauP = fmax(r->etaTauP, ratio(o->VExd, fv * w->d0 * w->l0));
                r->etaTauS = fmax(r->etaTauS, ratio(o->VEyd, fv * w->d0 * w->l0));
                r->etaKlaffenP = fmax(r->etaKlaffenP, ratio(o->MEyd, fabs(o->NEzd) * w->d0 / 3.0));
                r->etaKlaffenS = fmax(r->etaKlaffenS, ratio(o->MExd, fabs(o->NEzd) * w->l0 / 3.0));
            }
        }
        r->etaEpsilon = r->etaSigmaZ;
        r->etaKlaffenBi = r->etaKlaffenP + r->etaKlaffenS;
    }
}

static void reactions(const MWCtrl *c, const MWWall *w, const MWLoadCase *lcs,
                      const MWInternalForces *in, MWReaction *reac)
{
    int j;
    for (j = 0; j < c->nlc; j++) {
        const MWInternalForces *foot = &in[(c->nz - 1) * c->nlc + j];
        MWReaction *r = &reac[j];
        r->LcID = lcs[j].ID;
        r->nSteps = 1;
        r->R = foot->NEzd;
        r->Mx = foot->MEyd;
        r->Vy = foot->VExd;
        r->ex = foot->NEzd != 0.0 ? foot->MEyd / foot->NEzd : 0.0;
        r->xi[0] = 0.0;
        r->xj[0] = w->l0;
        r->Nz[0] = r->R / w->l0;
        r->Vx[0] = r->Vy / w->l0;
        r->My[0] = r->Mx / w->l0;
    }
}

static void concentrated_loads(const MWCtrl *c, const MWWall *w, const MWLoadCase *lcs,
                               const MWConcentratedLoad *cl, MWCLoadResults *res)
{
    int k, n, j;
    for (k = 0; k < c->ncload; k++)
        for (n = 0; n < c->ncl; n++) {
            double k_max = 0.0;
            if (cl[n].loadID != res[k].loadNo) continue;
            for (j = 0; j < c->nlc; j++)
                if (lcs[j].ID == cl[n].lcID) k_max = factor(&lcs[j], 0);
            res[k].eta = fmax(res[k].eta, ratio(k_max * cl[n].F, strength(w) * cl[n].b * cl[n].d));
        }
}

int CalcSingleWallByCombinations(MWCtrl *Ctrl, MWOptions *Options, MWWallSystem *System,
    MWLoadCase *LoadCases, MWConcentratedLoad *CLoads, MWHorzLoad *HLoads,
    MWInternalForces *IForces, MWInternalForces *ResIForces, double *SPCol,
    MWResults *results, MWCLoadResults *cloadResults, MWReaction *Reac, MWResultMessage *retval)
{
    if (check_input(Ctrl, &System->w0, retval)) return 1;
    combine(Ctrl, &System->w0, LoadCases, IForces, ResIForces, SPCol, results);
    reactions(Ctrl, &System->w0, LoadCases, IForces, Reac);
    concentrated_loads(Ctrl, &System->w0, LoadCases, CLoads, cloadResults);
    return 0;
}

/* Earth pressure on the permanent load case: the load g (z - a) on the wall (0 <= z <= h0, from the
   head) below the ground a = h0 - he, g = gammae l0; moment of the load above z about z. */
static double earth_moment(double g, double a, double z)
{
    double u0 = fmax(-a, 0.0), t = fmax(z - a, u0);
    return g * (t * t * t / 6.0 - t * u0 * u0 / 2.0 + u0 * u0 * u0 / 3.0);
}

static void earth_pressure(const MWCtrl *c, const MWWall *w, const MWLoadCase *lcs, MWInternalForces *in)
{
    double g = w->gammae * w->l0, a = w->h0 - w->he, u0 = fmax(-a, 0.0), top, t;
    int j, z;
    if (w->he <= 0.0 || w->h0 <= 0.0) return;
    top = earth_moment(g, a, w->h0) / w->h0;
    for (j = 0; j < c->nlc && lcs[j].ActionType != PERMANENT; j++);
    for (z = 0; j < c->nlc && z < c->nz; z++) {
        MWInternalForces *p = &in[z * c->nlc + j];
        t = fmax(p->zi - a, u0);
        p->VExd += top - g * (t * t - u0 * u0) / 2.0;
        p->MEyd += top * p->zi - earth_moment(g, a, p->zi);
    }
}

int CalcBasementWallByCombinations(MWCtrl *Ctrl, MWOptions *Options, MWWallSystem *System,
    MWLoadCase *LoadCases, MWConcentratedLoad *CLoads,
    MWInternalForces *IForces, MWInternalForces *ResIForces, double *SPCol,
    MWResults *results, MWBasementResults *BasementResults,
    MWCLoadResults *cloadResults, MWReaction *Reac, MWResultMessage *retval)
{
    earth_pressure(Ctrl, &System->w0, LoadCases, IForces);
    if (CalcSingleWallByCombinations(Ctrl, Options, System, LoadCases, CLoads, 0, IForces, ResIForces,
                                     SPCol, results, cloadResults, Reac, retval))
        return 1;
    /* Normal force of the basement wall against its section: lowest and highest utilisation. */
    BasementResults[0].alphaNmin = BasementResults[0].alphaNmax = results[0].etaSigma0;
    for (int i = 0; i < Ctrl->nsp; i++) {
        double a = ratio(ResIForces[(Ctrl->nz - 1) * Ctrl->nsp + i].NEzd,
                         strength(&System->w0) * System->w0.d0 * System->w0.l0);
        BasementResults[0].alphaNmin = fmin(BasementResults[0].alphaNmin, a);
        BasementResults[0].alphaNmax = fmax(BasementResults[0].alphaNmax, a);
    }
    return 0;
}
