using System;

namespace VolumeToBioLib
{
    /// <summary>
    /// Levenberg-Marquardt least-squares minimiser with a forward-difference Jacobian. T is caller
    /// data passed unchanged to the evaluate and print callbacks.
    /// </summary>
    public class LMMin<T>
    {
        const double LM_MACHEP = 5.55e-17; /* resolution of double floating point */
        const double LM_DWARF = 1e-323; /* smallest nonzero double floating point */
        const double LM_SQRT_DWARF = 1e-160; /* square should not underflow */
        const double LM_SQRT_GIANT = 1e150; /* square should not overflow */

        private double Square(double x)
        {
            return x * x;
        }

        /// <summary>
        /// Tight default tolerances, so runs usually stop on the iteration cap or on the "too
        /// small" tests rather than on ftol or xtol.
        /// </summary>
        public void lm_initialize_control(ref lm_control_type control)
        {
            control.maxcall = 1000;
            control.epsilon = 1e-14;
            control.stepbound = 100;
            control.ftol = 1e-14;
            control.xtol = 1e-14;
            control.gtol = 1e-14;
        }

        /// <summary>
        /// minimize the squared sum of the individuals elements in fvec, that are calculated by the delegate function evaluate
        ///   This subroutine minimises the squared sum of the elements of the vector
        ///   FVEC, that are calculated by the subroutine PEVALUATE. The only
        ///   method of input of initial parameters is the vector PAR. The method
        ///   of output of the fitted parameters is the same vector PAR.
        ///   The LMMIN subroutine does not return error estimates for the parameters.
        /// </summary>
        /// <param name="m_dat">The number of data points, i.e. the number of components of the vector fvec</param>
        /// <param name="n_par">The number of parameters, i.e. the number of components of the vector par</param>
        /// <param name="par">The input vector of parameters length n_par to be adjusted by LMMIN</param>
        /// <param name="evaluate">A user-supplied subroutine which calculates the function values for the
        ///   set of parameters in PAR. The return status is in the parameter info. If info is negative,
        ///   LMMIN will stop calculations.
        ///</param>
        /// <param name="printout"></param>
        /// <param name="data"></param>
        /// <param name="control"></param>
        public void lmMinimize(int m_dat, int n_par, double[] par, lm_evaluate_ftype evaluate, lm_print_default printout, T data, lm_control_type control)
        {

            // fjac is stored column-major as one flat array: element (i, j) is at j*m + i.
            double[] fvec, diag, fjac, qtf, wa1, wa2, wa3, wa4;
            int[] ipvt;

            int n = n_par;
            int m = m_dat;
            fvec = new double[m];
            diag = new double[n];
            wa4 = new double[m];
            fjac = new double[n * m];
            // Only the first n entries of qtf are ever written or read.
            qtf = new double[m];
            wa1 = new double[n];
            wa2 = new double[n];
            wa3 = new double[n];
            ipvt = new int[n];

            // The first assignment is overwritten at once, so info enters lm_lmdif as
            // InproperInput.
            control.info = LMMinInfo.Undefined;
            control.info = LMMinInfo.InproperInput; /* “improper input parameters” */

            control.nfev = 0; /* function evaluation counter */
            /* here: the central loop of the Fortran version */
            lm_lmdif(m, n, par, fvec, control.ftol, control.xtol, control.gtol, control.maxcall * (n + 1),
                control.epsilon, diag, 1, control.stepbound, ref control.info, ref control.nfev,
                fjac, ipvt, qtf, wa1, wa2, wa3, wa4, evaluate, printout, data);
            /* final output for the last set of parameters */
            printout(n, par, m, fvec, data, -1, 0, control.nfev);
            // fvec holds the residuals at the accepted parameters, so fnorm is the final residual
            // norm.
            control.fnorm = lm_enorm(m, 0, fvec);
            // A negative status set by the callback is collapsed to the single UserBreak value.
            if ((int)control.info < 0) control.info = LMMinInfo.UserBreak; /* user break */
        }

        /// <summary>
        /// the purpose of lmdif is to minimize the sum of the squares of m nonlinear functions in n variables.
        /// </summary>
        /// <param name="m_dat">is a nonnegative integer input variable set to the number of functions.</param>
        /// <param name="n_par">is a positive integer input variable set to the number of variables. n must not exceed m.</param>
        /// <param name="x">is an array of length n. on input x must contain an initial estimate of the solution vector. on output x contains the final estimate of the solution vector.</param>
        /// <param name="fvec">is an output array of length m which contains the functions evaluated at the output x.</param>
        /// <param name="ftol">is a nonnegative input variable. termination occurs when both the actual and predicted relative reductions in the sum of squares are at most ftol. therefore, ftol measures the relative error desired in the sum of squares</param>
        /// <param name="xtol">is a nonnegative input variable. termination occurs when the relative error between two consecutive iterates is at most xtol. therefore, xtol measures the relative error desired in the approximate solution</param>
        /// <param name="gtol">is a nonnegative input variable. termination occurs when the cosine of the angle between fvec and any column of the jacobian is at most gtol in absolute value. therefore, gtol measures the orthogonality desired between the function vector and the columns of the jacobian.</param>
        /// <param name="maxfev">is a positive integer input variable. termination occurs when the number of function evaluations is at least maxfev by the end of an iteration.</param>
        /// <param name="epsfcn">is an input variable used in determining a suitable step length for the forward-difference approximation. this approximation assumes that the relative errors in the functions are of the order of epsfcn. if epsfcn is less than the machine precision, it is assumed that the relative errors in the functions are of the order of the machine precision.</param>
        /// <param name="diag">is an array of length n. if mode = 1 (see below), diag is internally set. if mode = 2, diag must contain positive entries that serve as multiplicative scale factors for the variables.</param>
        /// <param name="mode">mode is an integer input variable. if mode = 1, the variables will be scaled internally. if mode = 2, the scaling is specified by the input diag. other values of mode are equivalent to mode = 1.</param>
        /// <param name="factor">is a positive input variable used in determining the initial step bound. this bound is set to the product of factor and the euclidean norm of diag*x if nonzero, or else to factor itself. in most cases factor should lie in the interval (.1,100.). 100. is a generally recommended value</param>
        /// <param name="info">is an output variable that indicates the termination status of lmdif as follows:
        ///info < 0  user break, results are invalid.
        ///info = 0  improper input parameters.
        ///info = 1  both actual and predicted relative reductions
        ///          in the sum of squares are at most ftol.
        ///info = 2  relative error between two consecutive iterates
        ///          is at most xtol.
        ///info = 3  conditions for info = 1 and info = 2 both hold.
        ///info = 4  the cosine of the angle between fvec and any column of
        ///          the jacobian is at most gtol in absolute value.
        ///info = 5  number of function evaluations has reached maxfev.
        ///info = 6  ftol is too small. no further reduction in the sum of
        ///          squares is possible.
        ///info = 7  xtol is too small. no further improvement in the approximate
        ///          solution x is possible.
        ///info = 8  gtol is too small. fvec is orthogonal to the columns of the
        ///          jacobian to machine precision.
        /// </param>
        /// <param name="fjac">is an output m by n array. the upper n by n submatrix of fjac contains an upper triangular matrix r with diagonal elements of nonincreasing magnitude such that
        ///p**t*(jac**t*jac)*p = r**t*r,
        ///where p is a permutation matrix and jac is the final calculated jacobian. column j of p is column ipvt(j) (see below) of the identity matrix. the lower trapezoidal part of fjac contains information generated during the computation of r.
        ///</param>
        /// <param name="ipvt">is an integer output array of length n. ipvt defines a permutation matrix p such that jac*p = q*r, where jac is the final calculated jacobian, q is orthogonal (not stored), and r is upper triangular with diagonal elements of nonincreasing magnitude. column j of p is column ipvt(j) of the identity matrix.</param>
        /// <param name="qtf">is an output array which contains in its first n elements the vector (q transpose)*fvec.</param>
        /// <param name="wa1">are work arrays of length n.</param>
        /// <param name="wa2">are work arrays of length n.</param>
        /// <param name="wa3">are work arrays of length n.</param>
        /// <param name="wa4">is a work array of length m.</param>
        private void lm_lmdif(int m,            /* number of data points */
                              int n,            /* number of parameters */
                              double[] x,      /* I/O: on input: initial estimate; on output: final estimate */
                              double[] fvec,   /* O: the final fuction evaluation */
                              double ftol,      /* termination tolerance in ||f(x)|| */
                              double xtol,      /* termination tolerance in |x| */
                              double gtol,      /* termination tolerance in cos(f,col(J))*|f| */
                              int maxfev,       /* maximum number of function evaluations */
                              double epsfcn,    /* the step used is sqrt(epsfcn)*|x| */
                              double[] diag,   /* I: scale factors; only used if mode==2 */
                              int mode,         /* if 1: x is scaled internally, if 2: by “diag” */
                              double factor,    /* determines the initial step bound */
                              ref LMMinInfo info,            /* O: returning status information */
                              ref int nfev,              /* O: number of function evaluations */
                              double[] fjac,   /* (not FORTRAN: use a one-dimensional C vector!) */
                                              /* fjac = [fjac_00, fjac_10, ... fjac_mn]^T */
                              int[] ipvt,       /* O: defines a permutation matrix P */
                              double[] qtf,    /* O: the product Q^T * f */
                              double[] wa1,    /* work space of length n */
                              double[] wa2,    /* work space of length n */
                              double[] wa3,    /* work space of length n */
                              double[] wa4,    /* work space of length m */
/* C-specific: evaluation and print routines */
                              lm_evaluate_ftype evaluate,
                              lm_print_default printout,
                              T data
                              )
        {
            // nfev counts every call to evaluate, including the Jacobian probes.
            nfev = 0; /* function evaluation counter */

            int iter = 1; /* iteration counter */
            double actred, dirder, fnorm, fnorm1, gnorm, par = 0, pnorm, prered, ratio, step, sum, temp,
                temp1, temp2, temp3, eps, xnorm = 0;
            double delta = 0; /* just to prevent “might be used uninitialized” */
            double epsmch = LM_MACHEP; /* resolution of double */
            double p1 = 0.1, p25 = 0.25, p5 = 0.5, p75 = 0.75, p0001 = 1.0e-4;
            int i, j; /* just counters */


            /* Function Body */
            temp = (epsfcn > epsmch ? epsfcn : epsmch);
            eps = Math.Sqrt(temp);

            /* check the input parameters for errors */
            if (n <= 0 || m < n || ftol < 0.0 || xtol < 0.0 || gtol < 0.0
                || maxfev <= 0 || factor <= 0.0)
            {
                info = LMMinInfo.InproperInput;
                return;
            }

            if (mode == 2) /* scaling by diag[] */
            {
                for (j = 0; j < n; ++j) /* check for nonpositive elements */
                {
                    if (diag[j] <= 0.0)
                    {
                        info = LMMinInfo.InproperInput;
                        return;
                    }
                }
            }

            // Before each callback info is reset to 0. The callback signals a stop by making it
            // negative, and any non-negative value is ignored.
            info = LMMinInfo.InproperInput;

            evaluate(x, m, fvec, data, ref info);
            printout(n, x, m, fvec, data, 0, 0, nfev++);
            if ((int)info < 0)
            {
                return;
            }

            /* evaluate the function at the starting point and calculate its norm */
            fnorm = lm_enorm(m, 0, fvec);
            /* the outer loop. */
            while (true) //outer:
            {
                /* calculate the jacobian matrix. */
                for (j = 0; j < n; j++)
                {
                    temp = x[j];
                    // The step is relative to |x_j|. A zero parameter falls back to an absolute
                    // step of eps so the divisor is never zero.
                    step = eps * Math.Abs(temp);
                    if (step == 0) step = eps;
                    x[j] = temp + step;
                    info = LMMinInfo.InproperInput;
                    evaluate(x, m, wa4, data, ref info);
                    printout(n, x, m, wa4, data, 1, iter, nfev++);
                    if ((int)info < 0)
                    {
                        return;
                    }
                    
                    for (i = 0; i < m; ++i)
                    {
                        // Dividing by x[j]-temp instead of step uses the increment actually
                        // represented after rounding.
                        fjac[j * m + i] = (wa4[i] - fvec[i]) / (x[j] - temp);
                    }

                    // The parameter is restored so each column perturbs only one coordinate.
                    x[j] = temp;
                }

                /* compute the qr factorization of the jacobian. */
                lm_qrfac(m, n, fjac, true, ipvt, wa1, wa2, wa3);
                // mode 1 takes the scaling from the initial Jacobian column norms. A zero-norm
                // column gets scale 1 to avoid dividing by zero later.
                if (iter == 1) /* first iteration */
                {
                    if (mode != 2)
                        /* diag := norms of the columns of the initial jacobian */
                    {
                        for (j = 0; j < n; j++)
                        {
                            diag[j] = wa2[j];
                            if (wa2[j] == 0.0)
                                diag[j] = 1.0;
                        }
                    }
                    /* use diag to scale x, then calculate the norm */
                    for (j = 0; j < n; j++)
                    {
                        wa3[j] = diag[j] * x[j];
                    }

                    xnorm = lm_enorm(n, 0, wa3);
                    /* compute an initial step bound */
                    delta = factor * xnorm;
                    // A zero starting point would give a zero trust radius, so the bound falls
                    // back to factor itself.
                    if (delta == 0.0)
                        delta = factor;
                }
                /* form (q transpose)*fvec and store the first n components in qtf.*/
                for (i = 0; i < m; i++)
                {
                    wa4[i] = fvec[i];
                }
                
                // Applies the stored Householder vectors to fvec to form Q^T f. Afterwards the R
                // diagonal from wa1 is written back over the Householder pivot slot.
                for (j = 0; j < n; j++)
                {
                    temp3 = fjac[j * m + j];
                    if (temp3 != 0.0)
                    {
                        sum = 0;
                        for (i = j; i < m; i++)
                        {
                            sum += fjac[j * m + i] * wa4[i];
                        }
                        temp = -sum / temp3;
                        for (i = j; i < m; i++)
                        {
                            wa4[i] += fjac[j * m + i] * temp;
                        }
                    }
                    fjac[j * m + j] = wa1[j];
                    qtf[j] = wa4[j];
                }
                /* compute the norm of the scaled gradient and check for convergence */
                gnorm = 0.0;
                // gnorm is the largest cosine between the residual and a Jacobian column. A zero
                // residual leaves it at 0, which stops on the gtol test.
                if (fnorm != 0.0)
                {
                    for (j = 0; j < n; j++)
                    {
                        if (wa2[ipvt[j]] != 0.0)
                        {
                            sum = 0.0;
                            for (i = 0; i <= j; i++)
                            {
                                sum += fjac[j * m + i] * qtf[i] / fnorm;
                            }
                            gnorm = (gnorm > Math.Abs(sum / wa2[ipvt[j]]) ?
                                gnorm : Math.Abs(sum / wa2[ipvt[j]]));
                        }
                    }
                }
                if (gnorm <= gtol)
                {
                    info = LMMinInfo.GTOLCosine;
                    return;
                }
                /* rescale if necessary */
                if (mode != 2)
                {
                    for (j = 0; j < n; j++)
                    {
                        // In mode 1 the scales only ever grow, keeping the trust region shape
                        // monotone across iterations.
                        diag[j] = (diag[j] > wa2[j] ? diag[j] : wa2[j]);
                    }
                }

                // Retries trial steps with a shrinking radius until one gives a sufficient
                // reduction, then recomputes the Jacobian.
                do //inner: /* the inner loop */
                {
                    /* determine the LM parameter */
                    lm_lmpar(n, fjac, m, ipvt, diag, qtf, delta, ref par, wa1, wa2, wa3, wa4);
                    /* store the direction p and x + p. calculate the norm of p */
                    for (j = 0; j < n; j++)
                    {
                        // lm_lmpar returns the negative of the step in wa1, so the sign is flipped
                        // before forming x + p.
                        wa1[j] *= -1.0;
                        wa2[j] = x[j] + wa1[j];
                        wa3[j] = diag[j] * wa1[j];
                    }
                    pnorm = lm_enorm(n, 0, wa3);
                    /* on first iteration adjust initial step bound */
                    if (nfev <= 1 + n)
                        delta = (delta < pnorm ? delta : pnorm);
                    /* evaluate the function at x + p and calculate its norm */
                    info = LMMinInfo.InproperInput;
                    evaluate(wa2, m, wa4, data, ref info);
                    // The print callback is passed x, not the trial point wa2 that was evaluated.
                    printout(n, x, m, wa4, data, 2, iter, nfev++);
                    if ((int)info < 0)
                        return;
                    fnorm1 = lm_enorm(m, 0, wa4);
                    /* compute the scaled actual reduction */
                    if (p1 * fnorm1 < fnorm)
                        actred = 1 - Square(fnorm1 / fnorm);
                    else actred = -1;

                    /* compute the scaled predicted reduction and the scaled directional */
                    /* derivative */
                    for (j = 0; j < n; j++)
                    {
                        wa3[j] = 0;
                        for (i = 0; i <= j; i++)
                        {
                            wa3[i] += fjac[j * m + i] * wa1[ipvt[j]];
                        }
                    }
                    temp1 = lm_enorm(n, 0, wa3) / fnorm;
                    // par >= 0 is relied on here, and lm_lmpar keeps it non-negative.
                    temp2 = (Math.Sqrt(par) * pnorm) / fnorm;
                    prered = Square(temp1) + 2.0 * Square(temp2);
                    dirder = -(Square(temp1) + Square(temp2));

                    /* compute the ratio of the actual to the predicted */
                    /* reduction. */
                    ratio = prered != 0 ? actred / prered : 0;
                    /* update the step bound */
                    if (ratio <= p25)
                    {
                        if (actred >= 0.0)
                            temp = p5;
                        else temp = p5 * dirder / (dirder + p5 * actred);
                        if (p1 * fnorm1 >= fnorm || temp < p1)
                            temp = p1;
                        delta = temp * (delta < (pnorm / p1) ? delta : pnorm / p1);
                        par = par / (temp);
                    }
                    else  if (par == 0 || ratio >= p75)
                    {
                        delta = pnorm / p5;
                        par = par * p5;
                    }

                    /* test for successful iteration */
                    if (ratio >= p0001)
                    {
                        /* successful iteration. update x, fvec and their norms */

                        for (j = 0; j < n; j++)
                        {
                            x[j] = wa2[j];
                            wa2[j] = diag[j] * x[j];
                        }

                        for (i = 0; i < m; i++)
                        {
                            fvec[i] = wa4[i];
                        }

                        xnorm = lm_enorm(n, 0, wa2);
                        fnorm = fnorm1;
                        iter++;
                    }

                    /* test for convergence */
                    info = LMMinInfo.InproperInput;
                    if (Math.Abs(actred) <= ftol && prered <= ftol && 0.5 * ratio <= 1.0)
                        info = LMMinInfo.FTOL;
                    if (delta <= xtol * xnorm)
                    {
                        info += 2;
                    }
                    if ((int)info != 0)
                        return;
                    
                    /* tests for termination and stringent tolerances */
                    if (nfev >= maxfev)
                        info = LMMinInfo.MaxCalls;
                    if (Math.Abs(actred) <= LM_MACHEP && prered <= LM_MACHEP
                        && 0.5 * ratio <= 1.0)
                        info = LMMinInfo.FTOLTooSmall;
                    if (delta <= LM_MACHEP * xnorm)
                        info = LMMinInfo.XTOLTooSmall;
                    if (gnorm <= LM_MACHEP)
                        info = LMMinInfo.GTOLTooSmall;
                    if ((int)info != 0)
                        return;

                }while (ratio < p0001);
            } /* end of the outer loop. */
        } /* end of lm_lmdif. */

        /// <summary>
        /// given an m by n matrix a, an n by n nonsingular diagonal
        /// matrix d, an m-vector b, and a positive number delta
        /// the problem is to determine a value for the parameter par
        /// such that if x solves the system
        ///  A*x = b ,     sqrt(par)*D*x = 0 
        /// 
        /// in the least squares sense.
        /// </summary>
        /// <param name="n">is a positive integer input variable set to the order of r.</param>
        /// <param name="r">is an n by n array. on input the full upper trapezoidal part of r must contain the full upper trapezoidal part of r(see qrfac ) output (see below). on output the full upper triangle is unaltered, and the strict lower trapezoidal part is the strict upper triangle of s, the triangular factor of a matrix (also named S)</param>
        /// <param name="ldr">is a positive integer input variable not less than n which specifies the leading dimension of the array R.</param>
        /// <param name="ipvt">is an integer input array of length n which defines the permutation matrix p such that a*p = q*r. column j of p is column ipvt(j) of the identity matrix.</param>
        /// <param name="diag">is an input array of length n which must contain the diagonal elements of the matrix d.</param>
        /// <param name="qtb">is an input array of length n which must contain the first n elements of the vector q'*b </param>
        /// <param name="delta">is a positive input variable, the step bound.</param>
        /// <param name="par">is a nonnegative variable. on input par contains an initial estimate of the levenberg-marquardt parameter. on output par contains the final estimate.</param>
        /// <param name="x">is an output array of length n which contains the least squares solution of the system substituting par for the LM parameter sqrt(par).</param>
        /// <param name="sdiag">is an output array of length n which contains the diagonal elements of the upper triangular matrix s.</param>
        /// <param name="wa1">are working arrays of length n. </param>
        /// <param name="wa2">are working arrays of length n. </param>
        void lm_lmpar(int n, double[] r, int ldr, int[] ipvt, double[] diag, double[] qtb,
               double delta, ref double par, double[] x, double[] sdiag, double[] wa1, double[] wa2)
        {
            int i, iter, j, nsing;
            double dxnorm, fp, gnorm, parc, parl, paru, sum, temp;

            double p1 = 0.1;

            /* compute and store in x the gauss-newton direction. */

            nsing = n;
            // nsing is the first zero diagonal of R. Components from there on are zeroed, giving a
            // least-squares Gauss-Newton step for a rank-deficient Jacobian.
            for (j = 0; j < n; j++)
            {
                wa1[j] = qtb[j];
                if (r[j * ldr + j] == 0 && nsing == n)
                    nsing = j;
                if (nsing < n)
                    wa1[j] = 0;
            }

            // Back-substitution on the upper triangle R, which is stored column-major with leading
            // dimension ldr.
            for (j = nsing - 1; j >= 0; j--)
            {
                wa1[j] = wa1[j] / r[j + ldr * j];
                temp = wa1[j];
                for (i = 0; i < j; i++)
                    wa1[i] -= r[j * ldr + i] * temp;
            }

            for (j = 0; j < n; j++)
                x[ipvt[j]] = wa1[j];

            iter = 0;
            for (j = 0; j < n; j++)
                wa2[j] = diag[j] * x[j];
            dxnorm = lm_enorm(n, 0, wa2);
            fp = dxnorm - delta;
            // If the Gauss-Newton step lies within 10% above the radius, it is accepted with par
            // 0.
            if (fp <= p1 * delta)
            {
                par = 0;
                return;
            }

            /* if the jacobian is not rank deficient, the Newton step provides
               a lower bound, parl, for the zero of the function.
               Otherwise set this bound to zero. */
            parl = 0;
            if (nsing >= n)
            {
                for (j = 0; j < n; j++)
                {
                    wa1[j] = diag[ipvt[j]] * wa2[ipvt[j]] / dxnorm;
                }

                for (j = 0; j < n; j++)
                {
                    sum = 0;
                    for (i = 0; i < j; i++)
                    {
                        sum += r[j * ldr + i] * wa1[i];
                    }
                    wa1[j] = (wa1[j] - sum) / r[j + ldr * j];
                }

                temp = lm_enorm(n, 0, wa1);
                parl = ((fp / delta) / temp) / temp;
            }

            /* calculate an upper bound, paru, for the zero of the function */
            for (j = 0; j < n; j++)
            {
                sum = 0;
                for (i = 0; i <= j; i++)
                {
                    sum += r[j * ldr + i] * qtb[i];
                }
                wa1[j] = sum / diag[ipvt[j]];
            }
            gnorm = lm_enorm(n, 0, wa1);
            paru = gnorm / delta;
            // A zero gradient norm would give a zero upper bound, so a tiny positive value keeps
            // the bracket non-empty.
            if (paru == 0) paru = LM_DWARF / Math.Min(delta, p1);

            /* if the input par lies outside of the interval (parl,paru), set
               par to the closer endpoint */

            par = (par < parl ? parl : par);
            par = (par > paru ? paru : par);
            if (par == 0) par = gnorm / dxnorm;
            /* beginning of an iteration. */
            while (true)
            {
                /* evaluate the function at the current value of lm_par. */
                if (par == 0) par = Math.Max(LM_DWARF, 0.001 * paru);

                temp = Math.Sqrt(par);
                for (j = 0; j < n; j++)
                {
                    wa1[j] = temp * diag[j];
                }
                
                lm_qrsolv(n, r, ldr, ipvt, wa1, qtb, x, sdiag, wa2);
                for (j = 0; j < n; j++)
                {
                    wa2[j] = diag[j] * x[j];
                }
                dxnorm = lm_enorm(n, 0, wa2);
                temp = fp;
                fp = dxnorm - delta;
                // Stops when the scaled step length is within 10% of delta, or when it is already
                // inside the radius and still shrinking with no lower bound.
                if (Math.Abs(fp) <= p1 * delta
                    || (parl == 0 && fp <= temp && temp < 0))
                {
                    return;
                }
                // The iteration count is capped at 10, and the par reached by then is returned
                // even if not converged.
                if (iter == 10) return;

                /* compute the Newton correction */
                for (j = 0; j < n; j++)
                {
                    wa1[j] = diag[ipvt[j]] * wa2[ipvt[j]] / dxnorm;
                }
                for (j = 0; j < n; j++)
                {
                    wa1[j] = wa1[j] / sdiag[j];
                    for (i = j + 1; i < n; i++)
                    {
                        wa1[i] -= r[j * ldr + i] * wa1[j];
                    }
                }
                temp = lm_enorm(n, 0, wa1);
                parc = ((fp / delta) / temp) / temp;

                /* depending on the sign of the function, update parl or paru */
                if (fp > 0)
                    parl = (parl > par ? parl : par);
                else if (fp < 0)
                    paru = (paru < par ? paru : par);
                /* compute an improved estimate for lm_par */
                par = parl > par + parc ? parl : par + parc;
                iter++;

            } /* end of an iteration */
        } /* end of lm_lmpar. */

        /// <summary>
        /// given an m by n matrix a, this subroutine computes a QR factorization 
        /// of a.  In the algorithm, the column of a with the greatest norm,
        /// from column j to n, is brought into the pivot position.  Applying successive householder matricies, a.(p) becomes upper 
        /// triangular R, namely --  R = Q^(tr) * a.(p)
        /// </summary>
        /// <param name="m">is a positive integer input variable set to the number of rows of a.</param>
        /// <param name="n">is a positive integer input variable set to the number of columns of a.</param>
        /// <param name="a">Before Return: is an m by n array. On input a contains the matrix
        /// for which the QR factorization is to be computed. On output the
        /// elements above the diagonal contain the strict upper triangle of R, the lower part holds the householder vectors.</param>
        /// <param name="pivot">is a logical input variable. if pivot is set true, then column pivoting is enforced. If pivot is set false,
        /// then no column pivoting is done.</param>
        /// <param name="ipvt">After Return: is an integer output array of length n. ipvt
        ///             defines the permutation matrix p such that a*p = q*r.
        ///             column j of p is column ipvt(j) of the identity matrix.
        ///             if pivot is false, ipvt is not referenced.</param>
        /// <param name="rdiag">is an output array of length n which contains the diagonal 
        ///             elements of R</param>
        /// <param name="acnorm">is an output array of length n which contains the norms of the 
        ///             corresponding columns of the input matrix a.</param>
        /// <param name="wa">is a work array of length n.</param>
        void lm_qrfac(int m, int n, double[] a, bool pivot, int[] ipvt, double[] rdiag, double[] acnorm, double[] wa)
        {
            int i, j, k, kmax, minmn;
            double ajnorm, sum, temp;
            double p05 = 0.05;

            /* compute the initial column norms and initialize several arrays. */
            for (j = 0; j < n; j++)
            {
                // Column j starts at offset j*m in the flat array, so its norm covers exactly its
                // m entries.
                acnorm[j] = lm_enorm(m, j * m, a);
                rdiag[j] = acnorm[j];
                wa[j] = rdiag[j];
                if (pivot) ipvt[j] = j;
            }
            /* reduce a to r with householder transformations. */
            minmn = (m < n ? m : n);
            for (j = 0; j < minmn; j++)
            {
                if (pivot)
                {
                    /* bring the column of largest norm into the pivot position. */
                    kmax = j;
                    // Pivots on the largest remaining partial norm, so R's diagonal magnitudes are
                    // non-increasing.
                    for (k = j + 1; k < n; k++)
                    {
                        if (rdiag[k] > rdiag[kmax])
                            kmax = k;
                    }
                    if (kmax != j)
                    {
                        for (i = 0; i < m; i++)
                        {
                            temp = a[j * m + i];
                            a[j * m + i] = a[kmax * m + i];
                            a[kmax * m + i] = temp;
                        }
                        // Only the norms of column kmax need updating here, because column j is
                        // about to be reduced.
                        rdiag[kmax] = rdiag[j];
                        wa[kmax] = wa[j];
                        k = ipvt[j];
                        ipvt[j] = ipvt[kmax];
                        ipvt[kmax] = k;
                    }
                }
                /* compute the Householder transformation to reduce the
                   j-th column of A to a multiple of the j-th unit vector. */
                ajnorm = lm_enorm(m - j, j * m + j, a);
                if (ajnorm != 0) /* otherwise, R[j,j] = 0  and we proceed to next column */
                {
                    // The sign is chosen to match the diagonal entry, avoiding cancellation when
                    // forming the Householder vector.
                    if (a[j * m + j] < 0)
                        ajnorm = -ajnorm;
                    for (i = j; i < m; i++)
                        a[j * m + i] /= ajnorm;
                    a[j * m + j] += 1;
                    /* apply the transformation to the remaining columns and update the norms */
                    for (k = j + 1; k < n; k++)
                    {
                        sum = 0;
                        for (i = j; i < m; i++)
                        {
                            sum += a[j * m + i] * a[k * m + i];
                        }
                        temp = sum / a[j + m * j];
                        for (i = j; i < m; i++)
                        {
                            a[k * m + i] -= temp * a[j * m + i];
                        }
                        if (pivot && rdiag[k] != 0)
                        {
                            temp = a[m * k + j] / rdiag[k];
                            // Downdates the remaining column norm after removing row j. Max with 0
                            // guards against a slightly negative value from rounding.
                            temp = Math.Max(0, 1 - temp * temp);
                            rdiag[k] *= Math.Sqrt(temp);
                            temp = rdiag[k] / wa[k];
                            // When the downdated norm has shrunk to about sqrt(20*eps) of its last
                            // exact value, it is recomputed directly to stop error from building
                            // up.
                            if (p05 * temp * temp <= LM_MACHEP)
                            {
                                rdiag[k] = lm_enorm(m - j - 1, m * k + j + 1, a);
                                wa[k] = rdiag[k];
                            }
                        }
                    }
                    // The diagonal of R is stored in rdiag, with the sign opposite to ajnorm. The
                    // matrix slot holds the Householder pivot instead.
                    rdiag[j] = -ajnorm;
                }
                else
                {
                    rdiag[j] = 0;
                }
            }
        } /* end of lm_qrfac */

        /// <summary>
        /// Given an m by n matrix a, an n by n diagonal matrix d,
        /// and an m-vector b, the problem is to determine an x which
        /// solves the system
        ///   Ax = b   and  Dx = 0  in the least squares sense
        /// 
        /// uses the qr factorization of A with column pivoting
        /// to solve the first system. requires R, the upper trapezoidal part of Q^tr * A.(p).
        /// 
        /// uses Givens rotations on the system [ R ]
        ///                                     [ D ]
        /// to zero out all of D, leaving the upper triangular matrix S.
        /// </summary>
        /// <param name="n">is a positive integer input variable set to the order of R.</param>
        /// <param name="r">is an n by n array. on input the full upper triangle must contain the full upper trapezoidal part of
        ///          the QR factoization of A (i.e., Q^(tr)*A.(p) = R, as from lm_qrfac(). 
        ///          On output the full upper triangle is unaltered, and the strict lower triangle
        ///          contains the strict upper triangular part of S, transposed.</param>
        /// <param name="ldr">is a positive integer input variable not less than n which specifies the leading dimension of the array R.</param>
        /// <param name="ipvt">is an integer input array of length n which defines the permutation matrix p such that A*p = Q*R.  column j of p is column ipvt(j) of the identity matrix.</param>
        /// <param name="diag">is an input array of length n which must contain the diagonal elements of the matrix d.</param>
        /// <param name="qtb">is an input array of length n which must contain the first n elements of the vector (Q^T)*b.</param>
        /// <param name="x">is an output array of length n which contains the least squares solution of the system A*x = b and sqrt(par)*D*x = 0</param>
        /// <param name="sdiag">is an output array of length n which contains the diagonal elements of the upper
        ///          triangular matrix s.</param>
        /// <param name="wa">is a work array of length n.</param>
        void lm_qrsolv(int n, double[] r, int ldr, int[] ipvt, double[] diag, double[] qtb,
               double[] x, double[] sdiag, double[] wa)
        {
            int i, j, k, nsing;
            double qtbpj;

            /* copy r and (q transpose)*b to preserve input and initialize s. */
            /*    in particular, save the diagonal elements of r in x. */
            for (j = 0; j < n; j++)
            {
                // Copies R's upper triangle into the strict lower triangle, which becomes S, and
                // saves R's diagonal in x so R can be restored afterwards.
                for (i = j; i < n; i++)
                {
                    r[j * ldr + i] = r[i * ldr + j];
                }
                x[j] = r[j * ldr + j];
                wa[j] = qtb[j];
            }
            /* eliminate the diagonal matrix d using a givens rotation. */
            for (j = 0; j < n; j++)
            {
                /* prepare the row of d to be eliminated, locating the */
                /* diagonal element using p from the qr factorization. */

                if (diag[ipvt[j]] != 0)
                {
                    for (k = j; k < n; k++)
                    {
                        sdiag[k] = 0;
                    }
                    sdiag[j] = diag[ipvt[j]];

                    /* the transformations to eliminate the row of d */
                    /* modify only a single element of (q transpose)*b */
                    /* beyond the first n, which is initially zero. */
                    double cos, sin, temp;
                    qtbpj = 0;
                    for (k = j; k < n; k++) /* for each column of R up to diag */
                    {
                        if (sdiag[k] != 0)
                        {
                            int kkk = k + ldr * k;
                            // The rotation is computed from whichever of cotan or tan has
                            // magnitude at most 1, so the square root cannot overflow.
                            if (Math.Abs(r[kkk]) < Math.Abs(sdiag[k]))
                            {
                                double cotan = r[kkk] / sdiag[k];
                                sin = 0.5 / Math.Sqrt(0.25 + 0.25 * Square(cotan));
                                cos = sin * cotan;
                            }
                            else
                            {
                                double tan = sdiag[k] / r[kkk];
                                cos = 0.5 / Math.Sqrt(0.25 + 0.25 * Square(tan));
                                sin = cos * tan;
                            }

                            /* compute the modified diagonal element of r and
                             *  the modified element of ((q transpose)*b,0).
                             */
                            r[kkk] = cos * r[kkk] + sin * sdiag[k];
                            temp = cos * wa[k] + sin * qtbpj;

                            qtbpj = -sin * wa[k] + cos * qtbpj;
                            wa[k] = temp;

                            /* accumulate the transformation in the row of s */
                            for (i = k + 1; i < n; i++)
                            {
                                temp = cos * r[k * ldr + i] + sin * sdiag[i];
                                sdiag[i] = -sin * r[k * ldr + i] + cos * sdiag[i];
                                r[k * ldr + i] = temp;
                            }
                        }
                    } /* for each column check */
                }
                /* store the diagonal element of s and restore
                   the corresponding diagonal element of r. */
                sdiag[j] = r[j * ldr + j];
                // The diagonal of S goes to sdiag and R's original diagonal comes back from x,
                // leaving R's upper triangle as it was on input.
                r[j * ldr + j] = x[j];
            }

            /* solve the triangular system for z. if the system is
               singular, then obtain a least squares solution. */
            nsing = n;
            for (j = 0; j < n; j++)
            {
                // As in lm_lmpar, components from the first zero pivot of S onward are zeroed,
                // giving a least-squares solution.
                if (sdiag[j] == 0 && nsing == n)
                    nsing = j;
                if (nsing < n) wa[j] = 0;
            }
            for (j = nsing - 1; j >= 0; j--)
            {
                double sum = 0;
                for (i = j + 1; i < nsing; i++)
                    sum += r[j * ldr + i] * wa[i];
                wa[j] = (wa[j] - sum) / sdiag[j];
            }

            /* permute the components of z back to components of x. */
            for (j = 0; j < n; j++) x[ipvt[j]] = wa[j];

        } /* end of the core subroutine, lm_qrsolv */

        /**
         * Euclidean norm of a d-vector 
         * @param Length length of input vector
         * @param Offset offset
         * @param x input array
         * @return euclidean norm
         */
        double lm_enorm(int Length, int Offset, double[] x)
        {
            int j;
            double agiant, s1, s2, s3, xabs, x1max, x3max;
            double temp;

            s1 = s2 = s3 = 0;
            x1max = x3max = 0;
            // The large-component threshold is divided by Length, so summing Length squares below
            // it cannot overflow. Length 0 gives infinity and a result of 0.
            agiant = LM_SQRT_GIANT / Length;

            for (j = Offset; j < Offset + Length; j++)
            {
                xabs = Math.Abs(x[j]);
                if (xabs > LM_SQRT_DWARF && xabs < agiant)
                {
                    /* sum for intermediate components. */
                    s2 += xabs * xabs;
                    continue;
                }

                if (xabs > LM_SQRT_DWARF)
                {
                    /* sum for large components. */
                    if (xabs > x1max)
                    {
                        // A new maximum rescales the running sum to the new maximum. For example,
                        // x1max 2 and s1 1, then 4 arrives: s1 becomes 1 + 1*0.25 = 1.25 and x1max
                        // becomes 4.
                        temp = x1max / xabs;
                        s1 = 1 + s1 * Square(temp);
                        x1max = xabs;
                    }
                    else
                    {
                        temp = xabs / x1max;
                        s1 += Square(temp);
                    }
                    continue;
                }

                /* sum for small components. */
                if (xabs > x3max)
                {
                    temp = x3max / xabs;
                    s3 = 1 + s3 * Square(temp);
                    x3max = xabs;
                }
                else
                {
                    if (xabs != 0)
                    {
                        temp = xabs / x3max;
                        s3 += Square(temp);
                    }
                }
            }

            /* calculation of norm. */
            if (s1 != 0)
            {
                return x1max * Math.Sqrt(s1 + (s2 / x1max) / x1max);
            }
            if (s2 != 0)
            {
                // Combines the mid and small sums, scaling by whichever dominates so the small
                // part is not lost.
                if (s2 >= x3max)
                {
                    return Math.Sqrt(s2 * (1 + x3max / s2 * (x3max * s3)));
                }
                return Math.Sqrt(x3max * ((s2 / x3max) + (x3max * s3)));
            }

            /* else */
            return x3max * Math.Sqrt(s3);

        } /* end of enorm */

        /// <summary>
        /// The callback fills fvec with m residuals for the parameters in par. It must leave par
        /// unchanged, since the Jacobian loop perturbs and restores entries in place.
        /// </summary>
        public delegate void lm_evaluate_ftype(double[] par, int m_dat, double[] fvec, T data,ref LMMinInfo info);

        /// <summary>
        /// iflag is 0 for the start point, 1 for Jacobian probes, 2 for trial steps and -1 for the
        /// final report.
        /// </summary>
        public delegate void lm_print_default(int n_par, double[] par, int m_dat, double[] fvec, T data, int iflag, int iter, int nfev);

        /// <summary>
        /// A reference type, so lmMinimize writes info, nfev and fnorm back into the caller's
        /// object.
        /// </summary>
        public class lm_control_type
        {
            public double ftol;
            public double xtol;
            public double gtol;
            public double epsilon;
            public double stepbound;
            public double fnorm;
            public int maxcall;
            public LMMinInfo info;
            public int nfev;
        }
    }
}
