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
   - reactions at the wall foot per load case and the utilisation of each concentrated load.
   It answers 1 with a message number where the wall or its material has no size or strength. */
#include <math.h>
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

static int check_input(const MWCtrl *c, const MWWall *w, MWResultMessage *m)
{
    double f = strength(w);
    if (c->nlc > 0 && c->nz > 0 && w->d0 > 0.0 && w->l0 > 0.0 && f > 0.0)
        return 0;
    m->MessageNumber = 1;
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

int CalcBasementWallByCombinations(MWCtrl *Ctrl, MWOptions *Options, MWWallSystem *System,
    MWLoadCase *LoadCases, MWConcentratedLoad *CLoads,
    MWInternalForces *IForces, MWInternalForces *ResIForces, double *SPCol,
    MWResults *results, MWBasementResults *BasementResults,
    MWCLoadResults *cloadResults, MWReaction *Reac, MWResultMessage *retval)
{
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
